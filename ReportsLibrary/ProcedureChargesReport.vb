' Builds a Telerik report of procedure charges from MySQL. LoadData sums units and charges for
' each procedure, rendering physician and insurer, filtered by a date range and optionally by a
' procedure list and a physician. The constructor stores the connection and parameters and fills
' the header text. RunReport must then be called to run the query and bind the result as
' DataSource. Group1 nests the rows by procedure ID and physician, each detail row shows one
' insurer, and the group and report footers sum units and charges.
Imports System.ComponentModel
Imports System.Drawing
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports MySql.Data.MySqlClient
Imports System.Data

Partial Public Class ProcedureChargesReport
    Inherits ReportBase
    ''' <summary>
    ''' Supplied by the caller; LoadData runs its query on it.
    ''' </summary>
    Private Connection As MySqlConnection
    ''' <summary>
    ''' Assigned at the end of the constructor and read only by LoadData, so it is set before
    ''' RunReport can use it.
    ''' </summary>
    Private Params As ReportParams
    Private dtAdj As New DataTable

    Private Sub InitializeComponent()
        Me.GroupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.GroupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.Group1 = New Telerik.Reporting.Group()
        Me.TextBox111 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TxProvider = New Telerik.Reporting.TextBox()
        Me.PageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.ReportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.TxGrandTotal = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'GroupHeaderSection1
        '
        Me.GroupHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.9000000953674316R)
        Me.GroupHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox111, Me.TextBox12, Me.TextBox11, Me.TextBox8, Me.TxProvider})
        Me.GroupHeaderSection1.Name = "GroupHeaderSection1"
        '
        'GroupFooterSection1
        '
        Me.GroupFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.299999862909317R)
        Me.GroupFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox16, Me.TextBox14, Me.TextBox15})
        Me.GroupFooterSection1.Name = "GroupFooterSection1"
        '
        'Group1
        '
        Me.Group1.GroupFooter = Me.GroupFooterSection1
        Me.Group1.GroupHeader = Me.GroupHeaderSection1
        Me.Group1.Groupings.AddRange(New Telerik.Reporting.Grouping() {New Telerik.Reporting.Grouping("ID"), New Telerik.Reporting.Grouping("IDRENDPROV")})
        Me.Group1.Name = "Group1"
        '
        'TextBox111
        '
        Me.TextBox111.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.10000006109476089R), Telerik.Reporting.Drawing.Unit.Inch(0.099999986588954926R))
        Me.TextBox111.Name = "TextBox1"
        Me.TextBox111.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.4000000953674316R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox111.Style.BackgroundColor = System.Drawing.Color.DarkGray
        Me.TextBox111.Style.Font.Bold = True
        Me.TextBox111.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(11.0R)
        Me.TextBox111.Value = "=Fields.PCODE + "" - "" + Fields.PNAME"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.3001575469970703R), Telerik.Reporting.Drawing.Unit.Inch(0.70000004768371582R))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.1996847391128539R), Telerik.Reporting.Drawing.Unit.Inch(0.20000012218952179R))
        Me.TextBox12.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox12.Style.Font.Bold = True
        Me.TextBox12.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox12.Value = "Charge"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1000790596008301R), Telerik.Reporting.Drawing.Unit.Inch(0.70000022649765015R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.1999994516372681R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox11.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox11.Style.Font.Bold = True
        Me.TextBox11.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox11.Value = "Units"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.20000012218952179R), Telerik.Reporting.Drawing.Unit.Inch(0.70000022649765015R))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.9000000953674316R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox8.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox8.Style.Font.Bold = True
        Me.TextBox8.Value = "Insurance"
        '
        'TextBox7
        '
        Me.TextBox7.Format = "{0:C2}"
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.3002371788024902R), Telerik.Reporting.Drawing.Unit.Inch(7.8678131103515625E-05R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.199763298034668R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox7.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox7.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox7.Value = "=Fields.CHARGE"
        '
        'TextBox6
        '
        Me.TextBox6.Format = "{0:N2}"
        Me.TextBox6.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1000790596008301R), Telerik.Reporting.Drawing.Unit.Inch(7.8757606388535351E-05R))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.1999992132186889R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox6.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox6.Value = "=Fields.UNITS"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.20000012218952179R), Telerik.Reporting.Drawing.Unit.Inch(7.8678131103515625E-05R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.9000000953674316R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox2.Value = "=Fields.INSURNAME"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.4999213218688965R), Telerik.Reporting.Drawing.Unit.Inch(3.9418537198798731E-05R))
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.60007888078689575R), Telerik.Reporting.Drawing.Unit.Inch(0.2000001221895218R))
        Me.TextBox16.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox16.Style.Font.Bold = True
        Me.TextBox16.Value = "Totals:"
        '
        'TextBox15
        '
        Me.TextBox15.Format = "{0:C2}"
        Me.TextBox15.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.3002371788024902R), Telerik.Reporting.Drawing.Unit.Inch(3.9577484130859375E-05R))
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.1997629404067993R), Telerik.Reporting.Drawing.Unit.Inch(0.2000001221895218R))
        Me.TextBox15.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox15.Style.Font.Bold = True
        Me.TextBox15.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox15.Value = "= Sum(Fields.CHARGE)"
        '
        'TextBox14
        '
        Me.TextBox14.Format = "{0:N2}"
        Me.TextBox14.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1000003814697266R), Telerik.Reporting.Drawing.Unit.Inch(3.9577484130859375E-05R))
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2001581192016602R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox14.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox14.Style.Font.Bold = True
        Me.TextBox14.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox14.Value = "= Sum(Fields.UNITS)"
        '
        'TxProvider
        '
        Me.TxProvider.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.2000001221895218R), Telerik.Reporting.Drawing.Unit.Inch(0.40000000596046448R))
        Me.TxProvider.Name = "TextBox1"
        Me.TxProvider.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.2998423576354980R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TxProvider.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxProvider.Style.Font.Bold = True
        Me.TxProvider.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(11.0R)
        Me.TxProvider.Value = "=Fields.PHYSCODE + "" - "" + Fields.PHYSNAME"
        '
        'PageHeaderSection1
        '
        Me.PageHeaderSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(0.10000006109476089R)
        Me.PageHeaderSection1.Name = "PageHeaderSection1"
        '
        'ReportFooterSection1
        '
        Me.ReportFooterSection1.Height = Telerik.Reporting.Drawing.Unit.Inch(1.0999211072921753R)
        Me.ReportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TxGrandTotal, Me.TextBox3, Me.TextBox4})
        Me.ReportFooterSection1.Name = "ReportFooterSection1"
        '
        'TxGrandTotal
        '
        Me.TxGrandTotal.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.0999999046325684R), Telerik.Reporting.Drawing.Unit.Inch(0.29992118477821350R))
        Me.TxGrandTotal.Name = "TxGrandTotal"
        Me.TxGrandTotal.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.99999934434890747R), Telerik.Reporting.Drawing.Unit.Inch(0.2000001221895218R))
        Me.TxGrandTotal.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.None
        Me.TxGrandTotal.Style.Font.Bold = True
        Me.TxGrandTotal.Value = "Grand Totals:"
        '
        'TextBox3
        '
        Me.TextBox3.Format = "{0:N2}"
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.1000003814697266R), Telerik.Reporting.Drawing.Unit.Inch(0.29992118477821350R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.2001581192016602R), Telerik.Reporting.Drawing.Unit.Inch(0.19999997317790985R))
        Me.TextBox3.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox3.Style.Font.Bold = True
        Me.TextBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox3.Value = "= Sum(Fields.UNITS)"
        '
        'TextBox4
        '
        Me.TextBox4.Format = "{0:C2}"
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.3002371788024902R), Telerik.Reporting.Drawing.Unit.Inch(0.29992118477821350R))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.1997629404067993R), Telerik.Reporting.Drawing.Unit.Inch(0.2000001221895218R))
        Me.TextBox4.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox4.Style.Font.Bold = True
        Me.TextBox4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox4.Value = "= Sum(Fields.CHARGE)"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.20007872581481934R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox7, Me.TextBox2, Me.TextBox6})
        Me.detail.Name = "detail"
        '
        'ProcedureChargesReport
        '
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Me.Group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.GroupHeaderSection1, Me.GroupFooterSection1, Me.detail, Me.PageHeaderSection1, Me.ReportFooterSection1})
        Me.Name = "ProcedureChargesReport"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins.Bottom = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Left = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Right = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.Margins.Top = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Me.Style.Font.Name = "Trebuchet MS"
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.600000381469727R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Public Class ReportParams
        Public IsFileDate As Boolean = False
        Public IsDoS As Boolean = False
        Public FromDate As Date
        Public ToDate As Date
        ''' <summary>
        ''' 0 means no physician filter.
        ''' </summary>
        Public IdProvider As Integer = 0
        ''' <summary>
        ''' Comma-separated procedure IDs; empty means every procedure.
        ''' </summary>
        Public sIdsProcCode As String = ""
        Public IsAllProcs As Boolean = False
    End Class
    ''' <summary>
    ''' The header lines are built from oParams directly, so they do not depend on Params already
    ''' being assigned.
    ''' </summary>
    Public Sub New(ByVal oParams As ReportParams, ByVal oConnection As MySqlConnection)
        Connection = oConnection
        'Required by the Telerik Report Designer
        InitializeComponent()
        'Add any constructor code after InitializeComponent call.
        TxReportName.Value = "Procedures Charges Report"
        TxHeaderLine1.Value = "DoS From " & oParams.FromDate.ToShortDateString & " to " & oParams.ToDate.ToShortDateString
        TxHeaderLine2.Value = "Group by Insurance"
        Params = oParams
    End Sub

    ''' <summary>
    ''' Runs the query on each call, binds the table, and returns this same instance.
    ''' </summary>
    Public Function RunReport() As Report
        Dim oData As DataTable = LoadData()
        DataSource = oData
        Return Me
    End Function
    
    Private Function LoadData() As DataTable
        Dim dt As New DataTable
        Dim sSQL As String
        ' Splitting on commas gives one placeholder per entry, e.g. "12, 40" gives
        ' "@PROC0,@PROC1". An empty string still yields one entry, but then the IN clause is left
        ' out.
        Dim aProcIds() As String = Params.sIdsProcCode.Trim.Split(","c)
        Dim sProcList As String = ""
        For i As Integer = 0 To aProcIds.Length - 1
            If i > 0 Then sProcList &= ","
            sProcList &= "@PROC" & i.ToString
        Next

        ' IsDoS filters on the claim's service date; otherwise the claim's filing date is used.
        ' Both ends of the range are inclusive.
        If Params.IsDoS Then
            ' One row per procedure, physician and insurer. A missing insurer shows as 'PATIENT
            ' PAY'. The ORDER BY keeps each procedure's and physician's rows together for Group1's
            ' ID and IDRENDPROV grouping.
            sSQL = "SELECT T.IDPROCCODE as ID,trim(P.CODE) as PCODE, trim(P.NAME) as PNAME, SUM(T.UNITSDAYS) AS UNITS, SUM(T.UNITSCHARG) AS CHARGE, C.IDRENDPROV, " & _
                    " C.IDINSUR,IFNULL(TRIM(I.CODE),'') AS INSURCODE,IFNULL(TRIM(I.NAME),'PATIENT PAY') AS INSURNAME, CONCAT(TRIM(PHYS.LASTNAME),',', " & _
                    "TRIM(PHYS.FIRSTNAME)) as PHYSNAME, trim(PHYS.CODE) as PHYSCODE  FROM TRANSACT T LEFT JOIN CLAIMS C ON C.ID = T.IDCLAIMS " & _
                    " LEFT JOIN PHYS ON PHYS.ID = C.IDRENDPROV  LEFT JOIN INSUR I ON I.ID = C.IDINSUR " & _
                    " LEFT JOIN PROCCODE P ON P.ID = T.IDPROCCODE  where C.DOS >= @FROMDATE and C.DOS <= @TODATE " & IIf(Params.sIdsProcCode.Trim.Length > 0, " AND T.IDPROCCODE in ( " & sProcList & " ) ", "").ToString & _
                    IIf(Params.IdProvider > 0, " AND C.IDRENDPROV = " & Params.IdProvider.ToString, "").ToString & " GROUP BY T.IDPROCCODE, C.IDRENDPROV, C.IDINSUR  ORDER BY P.NAME,PHYSNAME,INSURNAME,UNITS,CHARGE "
        Else
            ' Same as the DoS query except that the range is tested on C.FILEDATE. IdProvider is
            ' an Integer, so it goes into the SQL as digits rather than as a parameter.
            sSQL = "SELECT T.IDPROCCODE as ID,trim(P.CODE) as PCODE, trim(P.NAME) as PNAME, SUM(T.UNITSDAYS) AS UNITS, SUM(T.UNITSCHARG) AS CHARGE, C.IDRENDPROV, " & _
                    " C.IDINSUR,IFNULL(TRIM(I.CODE),'') AS INSURCODE,IFNULL(TRIM(I.NAME),'PATIENT PAY') AS INSURNAME, CONCAT(TRIM(PHYS.LASTNAME),',', " & _
                    "TRIM(PHYS.FIRSTNAME)) as PHYSNAME, trim(PHYS.CODE) as PHYSCODE  FROM TRANSACT T LEFT JOIN CLAIMS C ON C.ID = T.IDCLAIMS " & _
                    " LEFT JOIN PHYS ON PHYS.ID = C.IDRENDPROV  LEFT JOIN INSUR I ON I.ID = C.IDINSUR " & _
                    " LEFT JOIN PROCCODE P ON P.ID = T.IDPROCCODE  where C.FILEDATE >= @FROMDATE and C.FILEDATE <= @TODATE " & IIf(Params.sIdsProcCode.Trim.Length > 0, " AND T.IDPROCCODE in ( " & sProcList & " ) ", "").ToString & _
                            IIf(Params.IdProvider > 0, " AND C.IDRENDPROV = " & Params.IdProvider.ToString, "").ToString & " GROUP BY T.IDPROCCODE, C.IDRENDPROV, C.IDINSUR  ORDER BY P.NAME,PHYSNAME,INSURNAME,UNITS,CHARGE "
        End If
      
        Dim oCommand As New MySqlCommand(sSQL, Connection)
        ' Both bounds are bound in either branch, because each query uses @FROMDATE and @TODATE.
        oCommand.Parameters.AddWithValue("FROMDATE", Params.FromDate)
        oCommand.Parameters.AddWithValue("TODATE", Params.ToDate)
        ' Parameters are added only when the IN clause was put in the SQL. Both checks must stay
        ' in step or a placeholder goes unbound.
        If Params.sIdsProcCode.Trim.Length > 0 Then
            ' Index i matches the names built by the placeholder loop, so PROC0 takes the first
            ' entry. Entries are trimmed, so in "12, 40" the second value binds as "40".
            For i As Integer = 0 To aProcIds.Length - 1
                oCommand.Parameters.AddWithValue("PROC" & i.ToString, aProcIds(i).Trim)
            Next
        End If
        ' Fill opens the connection if it is closed and closes it again.
        Dim da As New MySqlDataAdapter(oCommand)
        da.Fill(dt)
        ' Column aliases such as PCODE, PHYSNAME, INSURNAME, UNITS and CHARGE must match the
        ' Fields expressions and groupings in InitializeComponent.
        Return dt
    End Function
End Class
