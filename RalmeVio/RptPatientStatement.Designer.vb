Partial Class RptPatientStatement
    Inherits Telerik.Reporting.Report
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents PatientgroupHeaderSection1 As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents PatientgroupFooterSection1 As Telerik.Reporting.GroupFooterSection
    Friend WithEvents groupHeaderSection2 As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents groupFooterSection2 As Telerik.Reporting.GroupFooterSection
    Friend WithEvents TxSTATEMENT As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TxReturnTo As Telerik.Reporting.TextBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TxBalanceDue As Telerik.Reporting.TextBox
    Friend WithEvents TxFooterMsg As Telerik.Reporting.TextBox
    Friend WithEvents groupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents groupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents Shape1 As Telerik.Reporting.Shape
    Friend WithEvents TxSTATEMENT_DATE As Telerik.Reporting.TextBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox22 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox23 As Telerik.Reporting.TextBox
    Friend WithEvents TxBalanceDueHeader As Telerik.Reporting.TextBox
    Friend WithEvents TxPAN As Telerik.Reporting.TextBox
    Friend WithEvents TxSSN As Telerik.Reporting.TextBox
    Friend WithEvents TxDueDate As Telerik.Reporting.TextBox
    Friend WithEvents TxStatementDate As Telerik.Reporting.TextBox
    Friend WithEvents TxPatient1 As Telerik.Reporting.TextBox
    Friend WithEvents TxPatient2 As Telerik.Reporting.TextBox
    Friend WithEvents TxPatient3 As Telerik.Reporting.TextBox
    Friend WithEvents TxHeader4 As Telerik.Reporting.TextBox
    Friend WithEvents TxHeader1 As Telerik.Reporting.TextBox
    Friend WithEvents TxHeader2 As Telerik.Reporting.TextBox
    Friend WithEvents TxHeader3 As Telerik.Reporting.TextBox
    Friend WithEvents TxProvider As Telerik.Reporting.TextBox
    Friend WithEvents TxSecInsur As Telerik.Reporting.TextBox
    Friend WithEvents TxPriInsur As Telerik.Reporting.TextBox
    Friend WithEvents TextBox39 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TxClaimDiags As Telerik.Reporting.TextBox
    Friend WithEvents Panel2 As Telerik.Reporting.Panel
    Friend WithEvents TextBox25 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox47 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox51 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox50 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox49 As Telerik.Reporting.TextBox
    Private WithEvents TextBox52 As Telerik.Reporting.TextBox
    Private WithEvents TextBox53 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox26 As Telerik.Reporting.TextBox
    Friend WithEvents TxHeader5 As Telerik.Reporting.TextBox
    Friend WithEvents TxPatient4 As Telerik.Reporting.TextBox
    Friend WithEvents TxStatementCharge As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox24 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox27 As Telerik.Reporting.TextBox
    Friend WithEvents TxTotalCharge As Telerik.Reporting.TextBox
    Friend WithEvents TxPaid As Telerik.Reporting.TextBox
    Friend WithEvents TxAdjusted As Telerik.Reporting.TextBox
    Friend WithEvents TextBox29 As Telerik.Reporting.TextBox
    Friend WithEvents Panel3 As Telerik.Reporting.Panel

    Private Sub InitializeComponent()
        Dim TableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim FormattingRule1 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim FormattingRule2 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim Group1 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group2 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group3 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim StyleRule1 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Me.PatientgroupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TxReturnTo = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.TxBalanceDue = New Telerik.Reporting.TextBox()
        Me.TextBox25 = New Telerik.Reporting.TextBox()
        Me.TextBox47 = New Telerik.Reporting.TextBox()
        Me.TextBox49 = New Telerik.Reporting.TextBox()
        Me.TextBox50 = New Telerik.Reporting.TextBox()
        Me.TextBox51 = New Telerik.Reporting.TextBox()
        Me.TextBox52 = New Telerik.Reporting.TextBox()
        Me.TextBox53 = New Telerik.Reporting.TextBox()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
        Me.PatientgroupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.TxSTATEMENT = New Telerik.Reporting.TextBox()
        Me.Shape1 = New Telerik.Reporting.Shape()
        Me.TxSTATEMENT_DATE = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.TextBox23 = New Telerik.Reporting.TextBox()
        Me.TxBalanceDueHeader = New Telerik.Reporting.TextBox()
        Me.TxPAN = New Telerik.Reporting.TextBox()
        Me.TxSSN = New Telerik.Reporting.TextBox()
        Me.TxDueDate = New Telerik.Reporting.TextBox()
        Me.TxStatementDate = New Telerik.Reporting.TextBox()
        Me.TxPatient1 = New Telerik.Reporting.TextBox()
        Me.TxPatient2 = New Telerik.Reporting.TextBox()
        Me.TxPatient3 = New Telerik.Reporting.TextBox()
        Me.TxHeader4 = New Telerik.Reporting.TextBox()
        Me.TxHeader1 = New Telerik.Reporting.TextBox()
        Me.TxHeader2 = New Telerik.Reporting.TextBox()
        Me.TxHeader3 = New Telerik.Reporting.TextBox()
        Me.TxHeader5 = New Telerik.Reporting.TextBox()
        Me.TxPatient4 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TxPriInsur = New Telerik.Reporting.TextBox()
        Me.TxSecInsur = New Telerik.Reporting.TextBox()
        Me.TxProvider = New Telerik.Reporting.TextBox()
        Me.groupFooterSection2 = New Telerik.Reporting.GroupFooterSection()
        Me.TxFooterMsg = New Telerik.Reporting.TextBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TxStatementCharge = New Telerik.Reporting.TextBox()
        Me.groupHeaderSection2 = New Telerik.Reporting.GroupHeaderSection()
        Me.groupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TxClaimDiags = New Telerik.Reporting.TextBox()
        Me.Panel3 = New Telerik.Reporting.Panel()
        Me.TextBox24 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox27 = New Telerik.Reporting.TextBox()
        Me.TxTotalCharge = New Telerik.Reporting.TextBox()
        Me.TxPaid = New Telerik.Reporting.TextBox()
        Me.TxAdjusted = New Telerik.Reporting.TextBox()
        Me.groupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox39 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.Panel2 = New Telerik.Reporting.Panel()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox29 = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PatientgroupFooterSection1
        '
        Me.PatientgroupFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(3.180443048477173R)
        Me.PatientgroupFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox2, Me.TxReturnTo, Me.TextBox11, Me.TextBox12, Me.TextBox17, Me.TextBox18, Me.TextBox19, Me.TxBalanceDue, Me.TextBox25, Me.TextBox47, Me.TextBox49, Me.TextBox50, Me.TextBox51, Me.TextBox52, Me.TextBox53, Me.TextBox26})
        Me.PatientgroupFooterSection1.Name = "PatientgroupFooterSection1"
        Me.PatientgroupFooterSection1.PageBreak = Telerik.Reporting.PageBreak.After
        Me.PatientgroupFooterSection1.PrintAtBottom = True
        Me.PatientgroupFooterSection1.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Groove
        Me.PatientgroupFooterSection1.Style.Font.Name = "Calibri"
        Me.PatientgroupFooterSection1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.PatientgroupFooterSection1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.208000183105469R), Telerik.Reporting.Drawing.Unit.Cm(0.38644254207611084R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.2859997749328613R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.Font.Italic = True
        Me.TextBox2.Style.Font.Name = "Calibri"
        Me.TextBox2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox2.Value = "Return To :"
        '
        'TxReturnTo
        '
        Me.TxReturnTo.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.284728050231934R), Telerik.Reporting.Drawing.Unit.Cm(0.8945421576499939R))
        Me.TxReturnTo.Name = "TxReturnTo"
        Me.TxReturnTo.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.329720973968506R), Telerik.Reporting.Drawing.Unit.Cm(2.0960986614227295R))
        Me.TxReturnTo.Style.Font.Name = "Calibri"
        Me.TxReturnTo.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxReturnTo.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxReturnTo.Value = ""
        '
        'TextBox11
        '
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.128100395202637R), Telerik.Reporting.Drawing.Unit.Cm(1.0375170707702637R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.825999736785889R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox11.Style.Font.Name = "Calibri"
        Me.TextBox11.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox11.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox11.TextWrap = False
        Me.TextBox11.Value = "= Trim(Fields.LASTNAME) + "", "" + trim(Fields.FIRSTNAME)"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.349999904632568R), Telerik.Reporting.Drawing.Unit.Cm(1.0375170707702637R))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.777899980545044R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox12.Style.Font.Bold = True
        Me.TextBox12.Style.Font.Name = "Calibri"
        Me.TextBox12.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox12.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox12.Value = "Patient:"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.355290412902832R), Telerik.Reporting.Drawing.Unit.Cm(1.5455174446105957R))
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.777899980545044R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox17.Style.Font.Bold = True
        Me.TextBox17.Style.Font.Name = "Calibri"
        Me.TextBox17.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox17.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox17.Value = "Acct # :"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.133390426635742R), Telerik.Reporting.Drawing.Unit.Cm(1.5455174446105957R))
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.820709705352783R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox18.Style.Font.Name = "Calibri"
        Me.TextBox18.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox18.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox18.Value = "= Fields.PAN"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.355290412902832R), Telerik.Reporting.Drawing.Unit.Cm(2.053518533706665R))
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.777899980545044R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox19.Style.Font.Bold = True
        Me.TextBox19.Style.Font.Name = "Calibri"
        Me.TextBox19.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox19.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox19.Value = "Bal Due:"
        '
        'TxBalanceDue
        '
        Me.TxBalanceDue.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.133390426635742R), Telerik.Reporting.Drawing.Unit.Cm(2.053518533706665R))
        Me.TxBalanceDue.Name = "TxBalanceDue"
        Me.TxBalanceDue.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.820709705352783R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxBalanceDue.Style.Font.Name = "Calibri"
        Me.TxBalanceDue.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxBalanceDue.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxBalanceDue.Value = ""
        '
        'TextBox25
        '
        Me.TextBox25.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.25399988889694214R), Telerik.Reporting.Drawing.Unit.Cm(1.0375170707702637R))
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.8420000076293945R), Telerik.Reporting.Drawing.Unit.Cm(0.6508743166923523R))
        Me.TextBox25.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox25.Style.Font.Name = "Calibri"
        Me.TextBox25.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(7.0R)
        Me.TextBox25.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox25.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Top
        Me.TextBox25.Value = "NAME"
        '
        'TextBox47
        '
        Me.TextBox47.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.25399988889694214R), Telerik.Reporting.Drawing.Unit.Cm(1.6885900497436523R))
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.556000232696533R), Telerik.Reporting.Drawing.Unit.Cm(0.6508743166923523R))
        Me.TextBox47.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox47.Style.Font.Name = "Calibri"
        Me.TextBox47.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(7.0R)
        Me.TextBox47.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox47.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Top
        Me.TextBox47.Value = "CARD NUMBER"
        '
        'TextBox49
        '
        Me.TextBox49.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.8102002143859863R), Telerik.Reporting.Drawing.Unit.Cm(1.6885900497436523R))
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(0.7617999315261841R), Telerik.Reporting.Drawing.Unit.Cm(0.6508743166923523R))
        Me.TextBox49.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox49.Style.Font.Name = "Calibri"
        Me.TextBox49.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(7.0R)
        Me.TextBox49.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox49.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Top
        Me.TextBox49.Value = "EXP. DATE"
        '
        'TextBox50
        '
        Me.TextBox50.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.572200298309326R), Telerik.Reporting.Drawing.Unit.Cm(1.6885900497436523R))
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.5237995386123657R), Telerik.Reporting.Drawing.Unit.Cm(0.6508743166923523R))
        Me.TextBox50.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox50.Style.Font.Name = "Calibri"
        Me.TextBox50.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox50.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox50.Value = "/"
        '
        'TextBox51
        '
        Me.TextBox51.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.25400009751319885R), Telerik.Reporting.Drawing.Unit.Cm(2.339665412902832R))
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.555999994277954R), Telerik.Reporting.Drawing.Unit.Cm(0.650974452495575R))
        Me.TextBox51.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox51.Style.Font.Name = "Calibri"
        Me.TextBox51.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(7.0R)
        Me.TextBox51.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox51.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Top
        Me.TextBox51.Value = "PAID                                                     $"
        '
        'TextBox52
        '
        Me.TextBox52.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.810401439666748R), Telerik.Reporting.Drawing.Unit.Cm(2.339665412902832R))
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(0.7615991234779358R), Telerik.Reporting.Drawing.Unit.Cm(0.650974452495575R))
        Me.TextBox52.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox52.Style.Font.Name = "Calibri"
        Me.TextBox52.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(7.0R)
        Me.TextBox52.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox52.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Top
        Me.TextBox52.Value = "CRV"
        '
        'TextBox53
        '
        Me.TextBox53.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.572000026702881R), Telerik.Reporting.Drawing.Unit.Cm(2.3397655487060547R))
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.5237995386123657R), Telerik.Reporting.Drawing.Unit.Cm(0.650974452495575R))
        Me.TextBox53.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox53.Style.Font.Name = "Calibri"
        Me.TextBox53.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(7.0R)
        Me.TextBox53.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox53.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Top
        Me.TextBox53.Value = ""
        '
        'TextBox26
        '
        Me.TextBox26.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.25400015711784363R), Telerik.Reporting.Drawing.Unit.Cm(0.38644254207611084R))
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.8420000076293945R), Telerik.Reporting.Drawing.Unit.Cm(0.6508743166923523R))
        Me.TextBox26.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox26.Style.Font.Bold = True
        Me.TextBox26.Style.Font.Name = "Calibri"
        Me.TextBox26.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox26.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox26.Value = "Credit Card ( DC / VS / MC )"
        '
        'PatientgroupHeaderSection1
        '
        Me.PatientgroupHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Cm(7.619999408721924R)
        Me.PatientgroupHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxSTATEMENT, Me.Shape1, Me.TxSTATEMENT_DATE, Me.TextBox20, Me.TextBox21, Me.TextBox22, Me.TextBox23, Me.TxBalanceDueHeader, Me.TxPAN, Me.TxSSN, Me.TxDueDate, Me.TxStatementDate, Me.TxPatient1, Me.TxPatient2, Me.TxPatient3, Me.TxHeader4, Me.TxHeader1, Me.TxHeader2, Me.TxHeader3, Me.TxHeader5, Me.TxPatient4, Me.TextBox7, Me.TextBox8, Me.TextBox9, Me.TxPriInsur, Me.TxSecInsur, Me.TxProvider})
        Me.PatientgroupHeaderSection1.Name = "PatientgroupHeaderSection1"
        Me.PatientgroupHeaderSection1.Style.Font.Name = "Calibri"
        Me.PatientgroupHeaderSection1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.PatientgroupHeaderSection1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TxSTATEMENT
        '
        Me.TxSTATEMENT.CanShrink = True
        Me.TxSTATEMENT.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.69999885559082R), Telerik.Reporting.Drawing.Unit.Cm(3.3643509311787057E-08R))
        Me.TxSTATEMENT.Name = "TxSTATEMENT"
        Me.TxSTATEMENT.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.261805057525635R), Telerik.Reporting.Drawing.Unit.Cm(1.0160002708435059R))
        Me.TxSTATEMENT.Style.Font.Italic = False
        Me.TxSTATEMENT.Style.Font.Name = "Calibri"
        Me.TxSTATEMENT.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(34.0R)
        Me.TxSTATEMENT.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSTATEMENT.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxSTATEMENT.Value = "STATEMENT"
        '
        'Shape1
        '
        Me.Shape1.Anchoring = Telerik.Reporting.AnchoringStyles.Left Or Telerik.Reporting.AnchoringStyles.Right
        Me.Shape1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.09999974817037582R), Telerik.Reporting.Drawing.Unit.Cm(0.5080000162124634R))
        Me.Shape1.Name = "Shape1"
        Me.Shape1.ShapeType = New Telerik.Reporting.Drawing.Shapes.LineShape(Telerik.Reporting.Drawing.Shapes.LineDirection.EW)
        Me.Shape1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.899960517883301R), Telerik.Reporting.Drawing.Unit.Cm(0.13229165971279144R))
        '
        'TxSTATEMENT_DATE
        '
        Me.TxSTATEMENT_DATE.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.278253555297852R), Telerik.Reporting.Drawing.Unit.Cm(1.2699999809265137R))
        Me.TxSTATEMENT_DATE.Name = "TxSTATEMENT_DATE"
        Me.TxSTATEMENT_DATE.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0268330574035645R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxSTATEMENT_DATE.Style.Font.Bold = True
        Me.TxSTATEMENT_DATE.Style.Font.Italic = True
        Me.TxSTATEMENT_DATE.Style.Font.Name = "Calibri"
        Me.TxSTATEMENT_DATE.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSTATEMENT_DATE.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxSTATEMENT_DATE.Value = "Statement Date:"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.278253555297852R), Telerik.Reporting.Drawing.Unit.Cm(1.7780001163482666R))
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0268330574035645R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox20.Style.Font.Bold = True
        Me.TextBox20.Style.Font.Italic = True
        Me.TextBox20.Style.Font.Name = "Calibri"
        Me.TextBox20.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox20.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox20.Value = "Due Date:"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.278253555297852R), Telerik.Reporting.Drawing.Unit.Cm(2.7940001487731934R))
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0268330574035645R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox21.Style.Font.Bold = True
        Me.TextBox21.Style.Font.Italic = True
        Me.TextBox21.Style.Font.Name = "Calibri"
        Me.TextBox21.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox21.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox21.Value = "SSN:"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.278253555297852R), Telerik.Reporting.Drawing.Unit.Cm(3.302000045776367R))
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0268330574035645R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox22.Style.Font.Bold = True
        Me.TextBox22.Style.Font.Italic = True
        Me.TextBox22.Style.Font.Name = "Calibri"
        Me.TextBox22.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox22.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox22.Value = "Account #:"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.278253555297852R), Telerik.Reporting.Drawing.Unit.Cm(3.809999942779541R))
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0268330574035645R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox23.Style.Font.Bold = True
        Me.TextBox23.Style.Font.Italic = True
        Me.TextBox23.Style.Font.Name = "Calibri"
        Me.TextBox23.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox23.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox23.Value = "Balance Due:"
        '
        'TxBalanceDueHeader
        '
        Me.TxBalanceDueHeader.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.305286407470703R), Telerik.Reporting.Drawing.Unit.Cm(3.809999942779541R))
        Me.TxBalanceDueHeader.Name = "TxBalanceDueHeader"
        Me.TxBalanceDueHeader.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.46954345703125R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxBalanceDueHeader.Style.Font.Name = "Calibri"
        Me.TxBalanceDueHeader.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxBalanceDueHeader.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxBalanceDueHeader.Value = ""
        '
        'TxPAN
        '
        Me.TxPAN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.305286407470703R), Telerik.Reporting.Drawing.Unit.Cm(3.301999568939209R))
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.46954345703125R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxPAN.Style.Font.Name = "Calibri"
        Me.TxPAN.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxPAN.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPAN.Value = ""
        '
        'TxSSN
        '
        Me.TxSSN.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.305286407470703R), Telerik.Reporting.Drawing.Unit.Cm(2.7940001487731934R))
        Me.TxSSN.Name = "TxSSN"
        Me.TxSSN.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.46954345703125R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxSSN.Style.Font.Name = "Calibri"
        Me.TxSSN.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxSSN.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxSSN.Value = ""
        '
        'TxDueDate
        '
        Me.TxDueDate.Format = "{0}"
        Me.TxDueDate.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.305286407470703R), Telerik.Reporting.Drawing.Unit.Cm(1.7779000997543335R))
        Me.TxDueDate.Name = "TxDueDate"
        Me.TxDueDate.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.46954345703125R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxDueDate.Style.Font.Name = "Calibri"
        Me.TxDueDate.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxDueDate.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxDueDate.Value = ""
        '
        'TxStatementDate
        '
        Me.TxStatementDate.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.305286407470703R), Telerik.Reporting.Drawing.Unit.Cm(1.2699997425079346R))
        Me.TxStatementDate.Name = "TxStatementDate"
        Me.TxStatementDate.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.46954345703125R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxStatementDate.Style.Font.Name = "Calibri"
        Me.TxStatementDate.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxStatementDate.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxStatementDate.Value = ""
        '
        'TxPatient1
        '
        Me.TxPatient1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240002870559692R), Telerik.Reporting.Drawing.Unit.Cm(4.064000129699707R))
        Me.TxPatient1.Name = "TxPatient1"
        Me.TxPatient1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.874000549316406R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxPatient1.Style.Font.Name = "Calibri"
        Me.TxPatient1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxPatient1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPatient1.TextWrap = False
        Me.TxPatient1.Value = ""
        '
        'TxPatient2
        '
        Me.TxPatient2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240002870559692R), Telerik.Reporting.Drawing.Unit.Cm(4.5721001625061035R))
        Me.TxPatient2.Name = "TxPatient2"
        Me.TxPatient2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.874000549316406R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxPatient2.Style.Font.Name = "Calibri"
        Me.TxPatient2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxPatient2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPatient2.TextWrap = False
        Me.TxPatient2.Value = ""
        '
        'TxPatient3
        '
        Me.TxPatient3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240002870559692R), Telerik.Reporting.Drawing.Unit.Cm(5.0802001953125R))
        Me.TxPatient3.Name = "TxPatient3"
        Me.TxPatient3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.874000549316406R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxPatient3.Style.Font.Name = "Calibri"
        Me.TxPatient3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxPatient3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPatient3.TextWrap = False
        Me.TxPatient3.Value = ""
        '
        'TxHeader4
        '
        Me.TxHeader4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240001678466797R), Telerik.Reporting.Drawing.Unit.Cm(2.5399999618530273R))
        Me.TxHeader4.Name = "TxHeader4"
        Me.TxHeader4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.365999698638916R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxHeader4.Style.Font.Name = "Calibri"
        Me.TxHeader4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxHeader4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHeader4.TextWrap = False
        Me.TxHeader4.Value = ""
        '
        'TxHeader1
        '
        Me.TxHeader1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240004062652588R), Telerik.Reporting.Drawing.Unit.Cm(1.0160000324249268R))
        Me.TxHeader1.Name = "TxHeader1"
        Me.TxHeader1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.365999698638916R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxHeader1.Style.Font.Name = "Calibri"
        Me.TxHeader1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxHeader1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHeader1.TextWrap = False
        Me.TxHeader1.Value = ""
        '
        'TxHeader2
        '
        Me.TxHeader2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240004062652588R), Telerik.Reporting.Drawing.Unit.Cm(1.5239005088806152R))
        Me.TxHeader2.Name = "TxHeader2"
        Me.TxHeader2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.365999698638916R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxHeader2.Style.Font.Name = "Calibri"
        Me.TxHeader2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxHeader2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHeader2.TextWrap = False
        Me.TxHeader2.Value = ""
        '
        'TxHeader3
        '
        Me.TxHeader3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240004062652588R), Telerik.Reporting.Drawing.Unit.Cm(2.031900405883789R))
        Me.TxHeader3.Name = "TxHeader3"
        Me.TxHeader3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.365999698638916R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxHeader3.Style.Font.Name = "Calibri"
        Me.TxHeader3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxHeader3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHeader3.TextWrap = False
        Me.TxHeader3.Value = ""
        '
        'TxHeader5
        '
        Me.TxHeader5.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240004062652588R), Telerik.Reporting.Drawing.Unit.Cm(3.0480997562408447R))
        Me.TxHeader5.Name = "TxHeader5"
        Me.TxHeader5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.365999698638916R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxHeader5.Style.Font.Name = "Calibri"
        Me.TxHeader5.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxHeader5.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxHeader5.TextWrap = False
        Me.TxHeader5.Value = ""
        '
        'TxPatient4
        '
        Me.TxPatient4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5240001678466797R), Telerik.Reporting.Drawing.Unit.Cm(5.588000297546387R))
        Me.TxPatient4.Name = "TxPatient4"
        Me.TxPatient4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.874000549316406R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxPatient4.Style.Font.Name = "Calibri"
        Me.TxPatient4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxPatient4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPatient4.TextWrap = False
        Me.TxPatient4.Value = ""
        '
        'TextBox7
        '
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.2699999809265137R), Telerik.Reporting.Drawing.Unit.Cm(6.604000091552734R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.777899980545044R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox7.Style.Font.Bold = True
        Me.TextBox7.Style.Font.Italic = True
        Me.TextBox7.Style.Font.Name = "Calibri"
        Me.TextBox7.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox7.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox7.Value = "Provider:"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.414000511169434R), Telerik.Reporting.Drawing.Unit.Cm(6.603899955749512R))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.2859997749328613R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox8.Style.Font.Bold = True
        Me.TextBox8.Style.Font.Italic = True
        Me.TextBox8.Style.Font.Name = "Calibri"
        Me.TextBox8.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox8.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox8.Value = "Primary:"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.414000511169434R), Telerik.Reporting.Drawing.Unit.Cm(7.11199951171875R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.2859997749328613R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox9.Style.Font.Bold = True
        Me.TextBox9.Style.Font.Italic = True
        Me.TextBox9.Style.Font.Name = "Calibri"
        Me.TextBox9.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox9.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox9.Value = "Secondary:"
        '
        'TxPriInsur
        '
        Me.TxPriInsur.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.699999809265137R), Telerik.Reporting.Drawing.Unit.Cm(6.604000091552734R))
        Me.TxPriInsur.Name = "TxPriInsur"
        Me.TxPriInsur.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.261602878570557R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxPriInsur.Style.Font.Italic = True
        Me.TxPriInsur.Style.Font.Name = "Calibri"
        Me.TxPriInsur.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxPriInsur.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPriInsur.Value = ""
        '
        'TxSecInsur
        '
        Me.TxSecInsur.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(12.700200080871582R), Telerik.Reporting.Drawing.Unit.Cm(7.11199951171875R))
        Me.TxSecInsur.Name = "TxSecInsur"
        Me.TxSecInsur.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.261602878570557R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxSecInsur.Style.Font.Italic = True
        Me.TxSecInsur.Style.Font.Name = "Calibri"
        Me.TxSecInsur.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxSecInsur.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxSecInsur.Value = ""
        '
        'TxProvider
        '
        Me.TxProvider.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.047999858856201R), Telerik.Reporting.Drawing.Unit.Cm(6.603899955749512R))
        Me.TxProvider.Name = "TxProvider"
        Me.TxProvider.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.112100124359131R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxProvider.Style.Font.Italic = True
        Me.TxProvider.Style.Font.Name = "Calibri"
        Me.TxProvider.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxProvider.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxProvider.Value = ""
        '
        'groupFooterSection2
        '
        Me.groupFooterSection2.Height = Telerik.Reporting.Drawing.Unit.Inch(0.5999993085861206R)
        Me.groupFooterSection2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxFooterMsg, Me.TextBox1, Me.TxStatementCharge})
        Me.groupFooterSection2.Name = "groupFooterSection2"
        Me.groupFooterSection2.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        Me.groupFooterSection2.Style.Font.Name = "Calibri"
        Me.groupFooterSection2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.groupFooterSection2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TxFooterMsg
        '
        Me.TxFooterMsg.Anchoring = Telerik.Reporting.AnchoringStyles.Bottom
        Me.TxFooterMsg.CanGrow = True
        Me.TxFooterMsg.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.8021939992904663R), Telerik.Reporting.Drawing.Unit.Inch(0.34793514013290405R))
        Me.TxFooterMsg.Name = "TxFooterMsg"
        Me.TxFooterMsg.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.65980339050293R), Telerik.Reporting.Drawing.Unit.Cm(0.49726614356040955R))
        Me.TxFooterMsg.Style.Font.Name = "Calibri"
        Me.TxFooterMsg.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TxFooterMsg.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxFooterMsg.Value = "Statement Custom Message goes here based on provider or using default value provided in statements setup"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.765395164489746R), Telerik.Reporting.Drawing.Unit.Cm(0.2539982795715332R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.5396928787231445R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox1.Style.BackgroundColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.TextBox1.Style.Font.Bold = True
        Me.TextBox1.Style.Font.Name = "Calibri"
        Me.TextBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox1.Value = "Balance Due :"
        '
        'TxStatementCharge
        '
        Me.TxStatementCharge.Format = "{0:C2}"
        Me.TxStatementCharge.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.433177471160889R), Telerik.Reporting.Drawing.Unit.Inch(0.0999993234872818R))
        Me.TxStatementCharge.Name = "TxStatementCharge"
        Me.TxStatementCharge.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.5047249794006348R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TxStatementCharge.Style.Font.Bold = True
        Me.TxStatementCharge.Style.Font.Name = "Calibri"
        Me.TxStatementCharge.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TxStatementCharge.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxStatementCharge.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxStatementCharge.Value = ""
        '
        'groupHeaderSection2
        '
        Me.groupHeaderSection2.Height = Telerik.Reporting.Drawing.Unit.Inch(0.1000007912516594R)
        Me.groupHeaderSection2.Name = "groupHeaderSection2"
        Me.groupHeaderSection2.Style.Font.Name = "Calibri"
        Me.groupHeaderSection2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.groupHeaderSection2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'groupFooterSection
        '
        Me.groupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(2.021318197250366R)
        Me.groupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox6, Me.TxClaimDiags, Me.Panel3})
        Me.groupFooterSection.Name = "groupFooterSection"
        Me.groupFooterSection.Style.Font.Name = "Calibri"
        Me.groupFooterSection.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.groupFooterSection.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.groupFooterSection.Style.Visible = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.2699999809265137R), Telerik.Reporting.Drawing.Unit.Cm(0.24331846833229065R))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.2855961322784424R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TextBox6.Style.Font.Bold = True
        Me.TextBox6.Style.Font.Italic = True
        Me.TextBox6.Style.Font.Name = "Calibri"
        Me.TextBox6.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox6.Value = "Diagnosis:"
        '
        'TxClaimDiags
        '
        Me.TxClaimDiags.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.5557966232299805R), Telerik.Reporting.Drawing.Unit.Cm(0.24331846833229065R))
        Me.TxClaimDiags.Name = "TxClaimDiags"
        Me.TxClaimDiags.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(9.906203269958496R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxClaimDiags.Style.Font.Name = "Calibri"
        Me.TxClaimDiags.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TxClaimDiags.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxClaimDiags.Value = ""
        '
        'Panel3
        '
        Me.Panel3.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox24, Me.TextBox10, Me.TextBox27, Me.TxTotalCharge, Me.TxPaid, Me.TxAdjusted})
        Me.Panel3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.296449661254883R), Telerik.Reporting.Drawing.Unit.Cm(0.24331846833229065R))
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.317999839782715R), Telerik.Reporting.Drawing.Unit.Cm(1.5242496728897095R))
        Me.Panel3.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Outset
        '
        'TextBox24
        '
        Me.TextBox24.Format = "{0:MM/dd/yyyy}"
        Me.TextBox24.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.00010012308484874666R), Telerik.Reporting.Drawing.Unit.Cm(0.00010012308484874666R))
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.285597324371338R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox24.Style.Font.Bold = True
        Me.TextBox24.Style.Font.Italic = True
        Me.TextBox24.Style.Font.Name = "Calibri"
        Me.TextBox24.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox24.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox24.Value = "Total Charge:"
        '
        'TextBox10
        '
        Me.TextBox10.Format = "{0:MM/dd/yyyy}"
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.00010119967919308692R), Telerik.Reporting.Drawing.Unit.Cm(1.0162999629974365R))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.285597324371338R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox10.Style.Font.Bold = True
        Me.TextBox10.Style.Font.Italic = True
        Me.TextBox10.Style.Font.Name = "Calibri"
        Me.TextBox10.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox10.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox10.Value = "Adjusted:"
        '
        'TextBox27
        '
        Me.TextBox27.Format = "{0:MM/dd/yyyy}"
        Me.TextBox27.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.00010227626626146957R), Telerik.Reporting.Drawing.Unit.Cm(0.5081999897956848R))
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.285597324371338R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox27.Style.Font.Bold = True
        Me.TextBox27.Style.Font.Italic = True
        Me.TextBox27.Style.Font.Name = "Calibri"
        Me.TextBox27.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox27.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox27.Value = "Paid:"
        '
        'TxTotalCharge
        '
        Me.TxTotalCharge.Format = "{0:C2}"
        Me.TxTotalCharge.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.286101818084717R), Telerik.Reporting.Drawing.Unit.Cm(0.00010012308484874666R))
        Me.TxTotalCharge.Name = "TxTotalCharge"
        Me.TxTotalCharge.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0318000316619873R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxTotalCharge.Style.Font.Name = "Calibri"
        Me.TxTotalCharge.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxTotalCharge.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxTotalCharge.Value = "=Fields.TOTALCHARG"
        '
        'TxPaid
        '
        Me.TxPaid.Format = "{0:C2}"
        Me.TxPaid.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.286101818084717R), Telerik.Reporting.Drawing.Unit.Cm(0.5081999897956848R))
        Me.TxPaid.Name = "TxPaid"
        Me.TxPaid.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0318000316619873R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxPaid.Style.Font.Name = "Calibri"
        Me.TxPaid.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxPaid.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxPaid.Value = "$0.00"
        '
        'TxAdjusted
        '
        Me.TxAdjusted.Format = "{0:C2}"
        Me.TxAdjusted.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.286101818084717R), Telerik.Reporting.Drawing.Unit.Cm(1.0162999629974365R))
        Me.TxAdjusted.Name = "TxAdjusted"
        Me.TxAdjusted.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0318000316619873R), Telerik.Reporting.Drawing.Unit.Cm(0.5078996419906616R))
        Me.TxAdjusted.Style.Font.Name = "Calibri"
        Me.TxAdjusted.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TxAdjusted.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TxAdjusted.Value = "$0.00"
        '
        'groupHeaderSection
        '
        Me.groupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.0520833320915699R)
        Me.groupHeaderSection.Name = "groupHeaderSection"
        Me.groupHeaderSection.Style.Font.Name = "Calibri"
        Me.groupHeaderSection.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.groupHeaderSection.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TextBox15
        '
        Me.TextBox15.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.00010039222979685292R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.301699638366699R), Telerik.Reporting.Drawing.Unit.Cm(0.6293091177940369R))
        Me.TextBox15.Style.BackgroundColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.TextBox15.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox15.Style.Font.Bold = True
        Me.TextBox15.Style.Font.Name = "Calibri"
        Me.TextBox15.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox15.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox15.Value = "Date of Service"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.302000045776367R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(13.003188133239746R), Telerik.Reporting.Drawing.Unit.Cm(0.6293080449104309R))
        Me.TextBox3.Style.BackgroundColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.TextBox3.Style.BorderStyle.Left = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox3.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox3.Style.Font.Bold = True
        Me.TextBox3.Style.Font.Name = "Calibri"
        Me.TextBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox3.Value = "Procedure"
        '
        'TextBox39
        '
        Me.TextBox39.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.305389404296875R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.7092294692993164R), Telerik.Reporting.Drawing.Unit.Cm(0.6293091177940369R))
        Me.TextBox39.Style.BackgroundColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.TextBox39.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox39.Style.Font.Bold = True
        Me.TextBox39.Style.Font.Name = "Calibri"
        Me.TextBox39.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox39.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox39.Value = "Charge"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Cm(1.1483898162841797R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox13, Me.Panel2, Me.TextBox15, Me.TextBox3, Me.TextBox39})
        Me.detail.Name = "detail"
        Me.detail.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.detail.Style.Font.Name = "Calibri"
        Me.detail.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.detail.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TextBox13
        '
        Me.TextBox13.Format = "{0:MM/dd/yyyy}"
        Me.TextBox13.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.00010039222979685292R), Telerik.Reporting.Drawing.Unit.Cm(0.6404399275779724R))
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.3015973567962646R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox13.Style.Font.Bold = True
        Me.TextBox13.Style.Font.Italic = True
        Me.TextBox13.Style.Font.Name = "Calibri"
        Me.TextBox13.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox13.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox13.Value = "= Fields.DOS"
        '
        'Panel2
        '
        Me.Panel2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1})
        Me.Panel2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.3018977642059326R), Telerik.Reporting.Drawing.Unit.Cm(0.6404399275779724R))
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.71272087097168R), Telerik.Reporting.Drawing.Unit.Cm(0.5079498887062073R))
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Cm(2.000000476837158R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Cm(11.003602027893066R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Cm(2.7251524925231934R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R)))
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox16)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox14)
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox29)
        TableGroup1.Name = "group6"
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox16, Me.TextBox14, Me.TextBox29})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(2.1290032847787188E-08R), Telerik.Reporting.Drawing.Unit.Cm(1.8950758828850667E-07R))
        Me.Table1.Name = "Table1"
        TableGroup4.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup4.Name = "DetailGroup"
        Me.Table1.RowGroups.Add(TableGroup4)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(15.728754043579102R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.Table1.Style.BorderStyle.Left = Telerik.Reporting.Drawing.BorderType.WindowInset
        Me.Table1.Style.Font.Name = "Calibri"
        Me.Table1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.Table1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TextBox16
        '
        FormattingRule1.Filters.Add(New Telerik.Reporting.Filter("= RowNumber() Mod 2", Telerik.Reporting.FilterOperator.Equal, "0"))
        FormattingRule1.Style.BackgroundColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.TextBox16.ConditionalFormatting.AddRange(New Telerik.Reporting.Drawing.FormattingRule() {FormattingRule1})
        Me.TextBox16.Format = "{0:C2}"
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.7251527309417725R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox16.Style.Font.Name = "Calibri"
        Me.TextBox16.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox16.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox16.Value = "= Fields.CHARGE"
        '
        'TextBox14
        '
        FormattingRule2.Filters.Add(New Telerik.Reporting.Filter("=RowNumber() Mod 2", Telerik.Reporting.FilterOperator.Equal, "0"))
        FormattingRule2.Style.BackgroundColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.TextBox14.ConditionalFormatting.AddRange(New Telerik.Reporting.Drawing.FormattingRule() {FormattingRule2})
        Me.TextBox14.Format = "{0:d}"
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(11.003600120544434R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox14.Style.Font.Name = "Calibri"
        Me.TextBox14.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox14.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox14.StyleName = ""
        Me.TextBox14.TextWrap = False
        Me.TextBox14.Value = "= Fields.PNAME"
        '
        'TextBox29
        '
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.000000476837158R), Telerik.Reporting.Drawing.Unit.Cm(0.507949709892273R))
        Me.TextBox29.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox29.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox29.StyleName = ""
        Me.TextBox29.Value = "= Fields.PCODE"
        '
        'RptPatientStatement
        '
        Group1.GroupFooter = Me.PatientgroupFooterSection1
        Group1.GroupHeader = Me.PatientgroupHeaderSection1
        Group1.Groupings.Add(New Telerik.Reporting.Grouping("ID"))
        Group1.Name = "PatientsGroup"
        Group2.GroupFooter = Me.groupFooterSection2
        Group2.GroupHeader = Me.groupHeaderSection2
        Group2.GroupKeepTogether = Telerik.Reporting.GroupKeepTogether.All
        Group2.Name = "ClaimsGroup"
        Group3.GroupFooter = Me.groupFooterSection
        Group3.GroupHeader = Me.groupHeaderSection
        Group3.Groupings.Add(New Telerik.Reporting.Grouping("CLAIMSID"))
        Group3.Name = "group"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group1, Group2, Group3})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PatientgroupHeaderSection1, Me.PatientgroupFooterSection1, Me.groupHeaderSection2, Me.groupFooterSection2, Me.groupHeaderSection, Me.groupFooterSection, Me.detail})
        Me.Name = "RptPatientStatement"
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(11.0R)
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.TextItemBase)), New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.HtmlTextBox))})
        StyleRule1.Style.Padding.Left = Telerik.Reporting.Drawing.Unit.Point(2.0R)
        StyleRule1.Style.Padding.Right = Telerik.Reporting.Drawing.Unit.Point(2.0R)
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule1})
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Cm
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.5R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
End Class
