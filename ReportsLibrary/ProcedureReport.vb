Imports MySql.Data.MySqlClient

''' <summary>
''' Procedures Pay &amp; Adj report: one row per selected procedure with its service lines in the
''' period, their units and charges, what was paid and adjusted on them, and the balance left.
''' </summary>
Partial Public Class ProcedureReport
    Inherits Telerik.Reporting.Report

    Private Connection As MySqlConnection
    Private Params As ReportParams

    Public Class ReportParams
        ''' <summary>
        ''' The service-from date of the lines must fall in this range; both ends are inclusive.
        ''' </summary>
        Public FromDate As Date
        Public ToDate As Date
        ''' <summary>
        ''' Comma-separated procedure IDs, e.g. "12, 40"; empty means every procedure.
        ''' </summary>
        Public Ids As String = ""
    End Class

    Public Sub New(ByVal oParams As ReportParams, ByVal oConnection As MySqlConnection)
        Params = oParams
        Connection = oConnection
        'Required by the Telerik Report Designer
        InitializeComponent()
        TxPeriod.Value = "Service From " & oParams.FromDate.ToString("MM/dd/yyyy") & " to " & oParams.ToDate.ToString("MM/dd/yyyy")
    End Sub

    Public Function RunReport() As Telerik.Reporting.Report
        DataSource = LoadData()
        Return Me
    End Function

    Private Function LoadData() As DataTable
        Dim dt As New DataTable
        ' One placeholder per entry of Ids: "12, 40" gives "@PROC0,@PROC1".
        Dim aProcIds() As String = Params.Ids.Trim.Split(","c)
        Dim sProcList As String = ""
        For i As Integer = 0 To aProcIds.Length - 1
            If i > 0 Then sProcList &= ","
            sProcList &= "@PROC" & i.ToString
        Next

        ' Payment, co-pay, deductible, reassign and deductible-payment details count as paid and
        ' adjustment details as adjusted, as in the program's own procedures report; billed,
        ' refund and the other types are left out. Each line's details are summed first, so a line
        ' with several postings is still counted once in USED, UNITS and CHARGE.
        Dim sSQL As String = "SELECT T.IDPROCCODE AS ID, TRIM(P.CODE) AS PCODE, TRIM(P.NAME) AS PNAME, COUNT(T.ID) AS USED, " &
            "SUM(T.UNITSDAYS) AS UNITS, SUM(T.UNITSCHARG) AS CHARGE, SUM(IFNULL(PD.PAID, 0)) AS PAID, SUM(IFNULL(PD.ADJ, 0)) AS ADJ " &
            "FROM TRANSACT T INNER JOIN PROCCODE P ON P.ID = T.IDPROCCODE " &
            "LEFT JOIN (SELECT PDET.IDTRANSACT, SUM(IF(PA.PNBTYPE IN (1, 5, 6, 8, 9), PDET.AMOUNT, 0)) AS PAID, " &
            "SUM(IF(PA.PNBTYPE = 3, PDET.AMOUNT, 0)) AS ADJ FROM PAYNADJDETAILS PDET " &
            "INNER JOIN PAYNADJ PA ON PA.ID = PDET.IDPAYNADJ GROUP BY PDET.IDTRANSACT) PD ON PD.IDTRANSACT = T.ID " &
            "WHERE T.SERVFROM >= @FROMDATE AND T.SERVFROM <= @TODATE " &
            IIf(Params.Ids.Trim.Length > 0, " AND T.IDPROCCODE IN ( " & sProcList & " ) ", "").ToString &
            "GROUP BY T.IDPROCCODE ORDER BY PCODE"

        Dim oCommand As New MySqlCommand(sSQL, Connection)
        oCommand.Parameters.AddWithValue("FROMDATE", Params.FromDate)
        oCommand.Parameters.AddWithValue("TODATE", Params.ToDate)
        If Params.Ids.Trim.Length > 0 Then
            For i As Integer = 0 To aProcIds.Length - 1
                oCommand.Parameters.AddWithValue("PROC" & i.ToString, aProcIds(i).Trim)
            Next
        End If
        Dim da As New MySqlDataAdapter(oCommand)
        da.Fill(dt)

        ' What is left to collect on the lines: charges less paid less adjusted.
        dt.Columns.Add("BALANCE", GetType(Decimal))
        For Each rw As DataRow In dt.Rows
            rw("BALANCE") = CDec(rw("CHARGE")) - CDec(rw("PAID")) - CDec(rw("ADJ"))
        Next
        Return dt
    End Function
End Class
