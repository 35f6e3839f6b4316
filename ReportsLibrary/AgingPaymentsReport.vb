' Builds a payment aging report for one month and year of claim service dates. The constructor
' stores the connection and parameters, and RunReport must run afterwards. It copies month and
' year into the report parameters and binds LoadData's table as the data source. LoadData sums
' each claim's positive PNBTYPE 1 payments and adds claim, physician and patient details. It
' places the sum in one of four aging columns by days since the claim's latest payment date.
Imports MySql.Data.MySqlClient

Partial Public Class AgingPaymentsReport
    Inherits Telerik.Reporting.Report

    Dim Connection As MySqlConnection
    Dim Params As ReportParams
    Dim dtAdj As New DataTable

    Public Class ReportParams
        Public PMonth As Integer = Now.Month
        Public PYear As Integer = Now.Year
        ''' <summary>
        ''' A value of 0 or less leaves out the provider filter in LoadData; a positive value keeps
        ''' only claims whose IDRENDPROV equals it.
        ''' </summary>
        Public IdProvider As Integer = 0
        Public IsAllProviders As Boolean = True
    End Class

    Public Sub New(ByVal oParams As ReportParams, ByVal oConnection As MySqlConnection)
        MyBase.New()

        Connection = oConnection

        'This call is required by the designer.
        InitializeComponent()

        Params = oParams
    End Sub


    Public Function RunReport() As Telerik.Reporting.Report
        ' The report parameters receive strings, so month 3 becomes "3".
        Me.ReportParameters("PMONTH").Value = Params.PMonth.ToString
        Me.ReportParameters("PYEAR").Value = Params.PYear.ToString

        Me.DataSource = LoadData()

        Return Me
    End Function

    Private Function LoadData() As DataTable
        Dim Command As MySqlCommand
        Dim SQL As String
        Dim dt As New DataTable
        Dim Adapter As MySqlDataAdapter

        ' For example, a latest payment 45 days ago puts the sum in AGING2 and 90 days puts it in
        ' AGING4, with the other three columns NULL. PAYER comes from the claim's largest
        ' PNBTYPE2.
        SQL = "SELECT " &
            "C.IDPATIENT," &
            "	PMTS.*, " &
            "PHYS.CODE, " &
            "P1.PAN, " &
            "C.IDRENDPROV, " &
            "TRIM(PHYS.CODE) AS PHYSCODE, " &
            "CONCAT(TRIM(P1.LASTNAME),', ', TRIM(P1.FIRSTNAME)) AS PATIENTNAME, " &
            "C.DOS, " &
            "C.TOTALCHARG, " &
            "CONCAT(TRIM(PHYS.LASTNAME),', ', TRIM(PHYS.FIRSTNAME)) AS PHYSNAME, " &
            "IF(DATEDIFF(NOW(),PAYDATE) <30 ,AMOUNT,NULL) AS AGING1, " &
            "IF(DATEDIFF(NOW(),PAYDATE) BETWEEN 30 AND 59 ,AMOUNT,NULL) AS AGING2, " &
            "IF(DATEDIFF(NOW(),PAYDATE) BETWEEN 60 AND 89 ,AMOUNT,NULL) AS AGING3, " &
            "IF(DATEDIFF(NOW(),PAYDATE) >=90 ,AMOUNT,NULL) AS AGING4 " &
            "FROM " &
            "	CLAIMS C INNER JOIN ( " &
            "	SELECT " &
            "IDCLAIMS, " &
            "MAX(PNBDATE)AS PAYDATE, " &
            "SUM(AMOUNT) AS AMOUNT, " &
            "		CASE MAX(PNBTYPE2) " &
            "	WHEN '1' THEN	'Pri'   WHEN '2' THEN	'Sec'   WHEN '3' THEN	'Pat'   WHEN '4' THEN	'Lawyer' " &
            "	WHEN '5' THEN	'Docs' " &
            "	WHEN '6' THEN	'Ter' " &
            "	WHEN '7' THEN	'Ind'   ELSE 'Unknown' " &
            "	END AS PAYER " &
            "FROM PAYNADJ " &
            "WHERE	AMOUNT > 0 AND PNBTYPE = 1  " &
            "GROUP BY " &
            "IDCLAIMS " &
            ") AS PMTS ON PMTS.IDCLAIMS = C.ID " &
            "LEFT JOIN PHYS ON PHYS.ID = C.IDRENDPROV " &
            "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
            " WHERE MONTH(C.DOS) = @PMONTH and YEAR(C.DOS) = @PYEAR" & (IIf(Params.IdProvider > 0, " AND IDRENDPROV = @IDPROVIDER  ", " ").ToString) & "ORDER BY PHYSCODE,PAN,DOS DESC, AMOUNT DESC"


        Command = New MySqlCommand(SQL, Connection)
        Command.Parameters.AddWithValue("PMONTH", Params.PMonth)
        Command.Parameters.AddWithValue("PYEAR", Params.PYear)
        ' IDPROVIDER is always bound, even when the SQL has no @IDPROVIDER.
        Command.Parameters.AddWithValue("IDPROVIDER", Params.IdProvider)

        Adapter = New MySqlDataAdapter(Command)
        ' If the connection is closed, Fill opens it and closes it again afterwards.
        Adapter.Fill(dt)

        Return dt
    End Function


End Class
