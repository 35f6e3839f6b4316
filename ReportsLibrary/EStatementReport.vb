' Builds a statement report with one row per claim: GetData selects the claims whose IDs are in
' ReportParams, and item-binding handlers then fill each claim's transactions and payments
' subreports and its diagnosis text box. ClaimTotal is state shared between handlers: the
' transactions handler sets it to the current claim's charge sum, and the payments handler passes
' it on as CLAIMTOTAL. The code therefore relies on the transactions subreport binding before the
' payments subreport for the same claim. RunReport must be called after construction so the main
' DataSource is set.
Imports System.ComponentModel
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports MySql.Data.MySqlClient

Partial Public Class EStatementReport
    Inherits Telerik.Reporting.Report
    Dim Connection As MySqlConnection
    Dim Params As EStatementReport.ReportParams
    ''' <summary>
    ''' Charge sum of the claim whose transactions were bound most recently; starts at zero and is
    ''' overwritten for each claim.
    ''' </summary>
    Dim ClaimTotal As Decimal = 0
    Public Class ReportParams
        ''' <summary>
        ''' Each element is turned into text and joined with commas, so an empty list matches no
        ''' claims and yields an empty table.
        ''' </summary>
        Public Ids As ArrayList
        Sub New()
            Ids = New ArrayList
        End Sub
    End Class
    Public Sub New(oParams As EStatementReport.ReportParams, oConnection As MySqlConnection)
        MyBase.New()
        Params = oParams
        Connection = oConnection
        ' ----------------------------------------------------------------------------------
        ' Required for telerik report designer support
        InitializeComponent()
        ' ----------------------------------------------------------------------------------
    End Sub

    Public Function RunReport() As Telerik.Reporting.Report
        ' ----------------------------------------------------------------------------------
        ' Get data and assign it to the main datasource
        Me.DataSource = Me.GetData()
        ' ----------------------------------------------------------------------------------
        Return Me
    End Function

    Private Function GetData() As DataTable
        Dim dt = New DataTable
        Dim sql As String
        ' LEFT JOINs keep a claim even when a diagnosis slot or its rendering provider is missing,
        ' and those columns come back null. MySQL CONCAT returns NULL if any part is NULL, so
        ' PHYSNAME is null when there is no provider.
        sql = "SELECT C.ID, c.IDPATIENT, D1.CODE AS DIAG1, D2.CODE AS DIAG2, " & _
              "D3.CODE AS DIAG3, D4.CODE AS DIAG4, D5.CODE AS DIAG5, D6.CODE AS DIAG6, " & _
              "CONCAT(TRIM(PHYS.LASTNAME),' ,',TRIM(PHYS.FIRSTNAME),' (', TRIM(PHYS.CODE),')') AS PHYSNAME " & _
              "FROM CLAIMS C LEFT JOIN DIAGNOS D1 ON D1.ID = C.IDDIAGNOS1 LEFT JOIN DIAGNOS D2 ON D2.ID = C.IDDIAGNOS2 " & _
              "LEFT JOIN DIAGNOS D3 ON D3.ID = C.IDDIAGNOS3 " & _
              "LEFT JOIN DIAGNOS D4 ON D4.ID = C.IDDIAGNOS4 " & _
              "LEFT JOIN DIAGNOS D5 ON D5.ID = C.IDDIAGNOS5 " & _
              "LEFT JOIN DIAGNOS D6 ON D6.ID = C.IDDIAGNOS6 " & _
              "LEFT JOIN PHYS ON PHYS.ID = C.IDRENDPROV " & _
              "WHERE FIND_IN_SET(C.ID, @IDS) ORDER BY C.DOS DESC"
        Dim cmd = New MySqlCommand(sql, Connection)
        ' All IDs travel as one comma-separated parameter matched by FIND_IN_SET, so the SQL text
        ' stays the same for any list length; for example Ids {12, 40} becomes "12,40".
        cmd.Parameters.AddWithValue("IDS", String.Join(",", Params.Ids.ToArray()))
        Dim da = New MySqlDataAdapter(cmd)
        da.Fill(dt)
        Return dt
    End Function

    Private Sub SubRepTransactions_ItemDataBinding(sender As Object, e As EventArgs) Handles SubRepTransactions.ItemDataBinding

        Dim dt = New DataTable
        Dim sql As String
        Dim processingReportItem As Telerik.Reporting.Processing.ReportItemBase = CType(sender, Telerik.Reporting.Processing.ReportItemBase)
        ' ID of the claim row currently being bound in the main data source, used to scope this
        ' subreport's query.
        Dim IDC As Integer = processingReportItem.DataObject.Item("ID")
        ' ORDER BY 2 sorts by SERVFROM; the inner join drops transactions whose procedure code has
        ' no PROCCODE row.
        sql = "SELECT T.ID,T.SERVFROM, T.SERVTO,TRIM(P.CODE) as CODE, " & _
            "TRIM(BOTH '\n' FROM P.NAME) as NAME, T.UNITSCHARG " & _
            "FROM TRANSACT T " & _
            "INNER JOIN PROCCODE P ON P.ID = T.IDPROCCODE " & _
            "WHERE IDCLAIMS = @IDC" & _
            " ORDER BY 2"
        Dim cmd = New MySqlCommand(sql, Connection)
        cmd.Parameters.AddWithValue("IDC", IDC)
        Dim da = New MySqlDataAdapter(cmd)
        da.Fill(dt)
        ' Compute returns DBNull over an empty table, so a claim with no transactions gets a total
        ' of 0; charges of 50 and 25.5 give 75.5.
        Dim total As Object = dt.Compute("SUM(UNITSCHARG)", "")
        ClaimTotal = If(IsDBNull(total), 0D, CDec(total))
        Me.EStatementTransactionReport1.DataSource = dt
    End Sub

    Private Sub TxDiagnosis_ItemDataBinding(sender As Object, e As EventArgs) Handles TxDiagnosis.ItemDataBinding

        Dim processingReportItem As Telerik.Reporting.Processing.ReportItemBase = CType(sender, Telerik.Reporting.Processing.ReportItemBase)
        Dim currentData As DataRowView = CType(processingReportItem.DataObject.RawData, DataRowView)
        Dim diagnosis As String = ""
        ' A null diagnosis column turns into an empty string and is skipped. For example, DIAG1
        ' "A1" and DIAG3 "B2" build "A1, B2, ", which the trim and comma removal below reduce to
        ' "A1, B2".
        For i As Integer = 1 To 6
            If currentData("DIAG" & i.ToString).ToString <> "" Then
                diagnosis = diagnosis & currentData("DIAG" & i.ToString).ToString.Trim
                diagnosis = diagnosis & ", "
            End If
        Next
        If diagnosis.Trim.EndsWith(",") Then diagnosis = diagnosis.Trim.Substring(0, diagnosis.Trim.Length - 1)
        CType(processingReportItem, Telerik.Reporting.Processing.TextBox).Value = diagnosis.Trim
    End Sub

    Private Sub SubRepPaynadj_ItemDataBinding(sender As Object, e As EventArgs) Handles SubRepPaynadj.ItemDataBinding

        Dim dt = New DataTable
        Dim sql As String
        Dim processingReportItem As Telerik.Reporting.Processing.ReportItemBase = CType(sender, Telerik.Reporting.Processing.ReportItemBase)
        Dim IDC As Integer = processingReportItem.DataObject.Item("ID")
        ' Produces one row per payment type, with its earliest date and summed amount, ordered by
        ' that date and then by the lowest row ID. Type 2 is filtered out by WHERE, so its CASE
        ' branch never appears, and a type with no branch gets a null TYPENAME.
        sql = "SELECT MIN(PA.PNBDATE) as PDATE, " & _
                 "   CASE PA.PNBTYPE " & _
                 " WHEN '1' THEN " & _
                 "   'Payment' " & _
                 " WHEN '2' THEN " & _
                 "   'Billed' " & _
                 " WHEN '3' THEN " & _
                 "   'Adjustment' " & _
                 " WHEN '4' THEN " & _
                 "   'Refund' " & _
                 " WHEN '5' THEN " & _
                 "   'CO-Pay' " & _
                 " WHEN '10' THEN " & _
                 "   'Patient Resp.' " & _
                 " WHEN '7' THEN " & _
                 "   'Document' " & _
                 " WHEN '8' THEN " & _
                 "   'Reassign' " & _
                 " WHEN '12' THEN " & _
                 "   'Filing Fee' " & _
                 " WHEN '11' THEN " & _
                 "   'Interest' " & _
                 " END AS TYPENAME, " & _
                 " PNBTYPE, " & _
                 " 'Blue Cross' AS INSURNAME, " & _
                 " SUM(PA.AMOUNT) as AMOUNT " & _
                 " FROM " & _
                 "   PAYNADJ PA " & _
                 " WHERE PA.PNBTYPE <> 2 AND " & _
                 " IDCLAIMS = @IDC" & _
                 " GROUP BY PA.PNBTYPE " & _
                 " ORDER BY PDATE, MIN(PA.ID)"
        Dim cmd = New MySqlCommand(sql, Connection)
        cmd.Parameters.AddWithValue("IDC", IDC)
        Dim da = New MySqlDataAdapter(cmd)
        da.Fill(dt)
        ' CLAIMTOTAL uses the value set by the transactions handler. If that handler has not run
        ' yet for this claim, it holds the previous claim's total, or zero for the first claim.
        Me.EStatementPaynAdjReport1.ReportParameters("CLAIMTOTAL").Value = ClaimTotal
        Me.EStatementPaynAdjReport1.DataSource = dt
    End Sub
End Class
