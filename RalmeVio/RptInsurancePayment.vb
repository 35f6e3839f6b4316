' Builds a Telerik report that totals payment amounts per insurer. The constructor fills the
' header lines from a ReportParams object and keeps it. When the report asks for data,
' NeedDataSource uses the same object to build a SQL query.
Partial Public Class RptInsurancePayment
    Inherits Telerik.Reporting.Report
    Public Sub New(ByVal p As ReportParams)
        params = p
        InitializeComponent()
        ' An Id of 0 or less means no filter, so the header says "All". For example, IdProvider 5
        ' with IdInsur 0 gives " Provider : name / All Insurances".
        If p.IdProvider > 0 Then
            TxLine2.Value = " Provider : " & p.ProviderName
        Else
            TxLine2.Value = "All Providers"
        End If
        If p.IdInsur > 0 Then
            TxLine2.Value &= " / Insurance : " & p.InsurName
        Else
            TxLine2.Value &= " / All Insurances "
        End If
        ' This label follows IsDoS, but the query picks its date column from IsFileDate.
        If p.IsDoS Then
            TxLine3.Value = " DoS From " & p.FromDate.ToString("MM/dd/yyyy") & " to " & p.ToDate.ToString("MM/dd/yyyy")
        Else
            TxLine3.Value = " File Date From " & p.FromDate.ToString("MM/dd/yyyy") & " to " & p.ToDate.ToString("MM/dd/yyyy")
        End If
        TxPrintDate.Value = Today.ToString("MM/dd/yyyy")
    End Sub

    Private params As ReportParams
    Private Sub RptInsurancePayment_NeedDataSource(sender As Object, e As EventArgs) Handles Me.NeedDataSource
        ' Only PAYNADJ rows with PNBTYPE 1 are summed. Provider and insurer filters are added only
        ' when their Id is above 0.
        Dim sql As String = "SELECT I.CODE AS INSURCODE,I.NAME AS INSURNAME, C.IDRENDPROV, SUM(P.AMOUNT) AS AMOUNT " &
            " FROM PAYNADJ P " &
            " INNER JOIN CLAIMS C ON C.ID= P.IDCLAIMS  " &
           " INNER JOIN INSURDETAILS IDET ON IDET.ID = P.IDINSURDET " &
            " INNER JOIN INSUR I ON I.ID = IDET.IDINSUR " &
            " WHERE P.PNBTYPE =1  " &
           " AND " & IIf(params.IsFileDate, "P.PNBDATE", "C.DOS").ToString & " BETWEEN " & Main.DtoC(params.FromDate) & " AND " & Main.DtoC(params.ToDate) &
           IIf(params.IdProvider > 0, " AND C.IDRENDPROV = " & params.IdProvider, "").ToString &
           IIf(params.IdInsur > 0, " AND I.ID = " & params.IdInsur, "").ToString &
         " GROUP BY I.ID  HAVING AMOUNT>0"
        Dim dv As DataView = Main.DM.GetData(sql)
        ' The query result becomes a new table, and its default view is the report's data source.
        Me.DataSource = dv.ToTable.DefaultView
    End Sub

    ''' <summary>
    ''' A flag of False, an Id of 0 and an empty name all mean no filter.
    ''' </summary>
    Class ReportParams
        Public IsFileDate As Boolean = False
        Public IsDoS As Boolean = False
        Public FromDate As Date
        Public ToDate As Date
        Public IdProvider As Integer = 0
        Public ProviderName As String = ""
        Public IdInsur As Integer = 0
        Public InsurName As String = ""

    End Class
End Class
