Imports MySql.Data.MySqlClient

''' <summary>
''' Aging report grouped by insurance: each claim with a balance, its balance in the bracket of
''' days since its date of service, with totals per insurance and for the report. The data is
''' loaded when the report is processed (NeedDataSource).
''' </summary>
Partial Public Class RptAging
    Inherits Telerik.Reporting.Report

    Private Connection As MySqlConnection
    Private oParams As Params

    Public Class Params
        ''' <summary>
        ''' When set, only claims whose date of service falls from DateFrom to DateTo (inclusive).
        ''' </summary>
        Public IsDatePeriod As Boolean = False
        Public DateFrom As Date
        Public DateTo As Date
        ''' <summary>
        ''' When not set, only the claims of IdProvider as rendering provider.
        ''' </summary>
        Public IsAllProviders As Boolean = True
        Public IdProvider As Integer = 0
    End Class

    Public Sub New(ByVal oConnection As MySqlConnection, ByVal oParams As Params)
        Connection = oConnection
        Me.oParams = oParams
        'Required by the Telerik Report Designer
        InitializeComponent()
        If oParams.IsDatePeriod Then
            TxPeriod.Value = "DoS From " & oParams.DateFrom.ToString("MM/dd/yyyy") & " to " & oParams.DateTo.ToString("MM/dd/yyyy")
        Else
            TxPeriod.Value = "As of " & Today.ToString("MM/dd/yyyy")
        End If
    End Sub

    Private Sub RptAging_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource
        Dim dt As New DataTable
        ' Brackets count days from today to the date of service; each claim fills one bracket and
        ' leaves the others NULL, which the SUMs skip. Claims with no insurer fall under
        ' 'PATIENT PAY'.
        Dim sSQL As String = "SELECT C.ID, IFNULL(TRIM(I.NAME), 'PATIENT PAY') AS INSURNAME, P1.PAN, " &
            "CONCAT(TRIM(P1.LASTNAME), ', ', TRIM(P1.FIRSTNAME)) AS PATIENTNAME, C.DOS, C.BALANCE, " &
            "IF(DATEDIFF(NOW(), C.DOS) < 30, C.BALANCE, NULL) AS AGING1, " &
            "IF(DATEDIFF(NOW(), C.DOS) BETWEEN 30 AND 59, C.BALANCE, NULL) AS AGING2, " &
            "IF(DATEDIFF(NOW(), C.DOS) BETWEEN 60 AND 89, C.BALANCE, NULL) AS AGING3, " &
            "IF(DATEDIFF(NOW(), C.DOS) >= 90, C.BALANCE, NULL) AS AGING4 " &
            "FROM CLAIMS C LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
            "LEFT JOIN PATIENT1 P1 ON P1.ID = C.IDPATIENT " &
            "WHERE C.BALANCE <> 0 " &
            IIf(oParams.IsDatePeriod, " AND C.DOS BETWEEN @DATEFROM AND @DATETO ", "").ToString &
            IIf(oParams.IsAllProviders, "", " AND C.IDRENDPROV = @IDPROVIDER ").ToString &
            "ORDER BY INSURNAME, P1.LASTNAME, P1.FIRSTNAME, C.DOS"
        Dim oCommand As New MySqlCommand(sSQL, Connection)
        oCommand.Parameters.AddWithValue("DATEFROM", oParams.DateFrom)
        oCommand.Parameters.AddWithValue("DATETO", oParams.DateTo)
        oCommand.Parameters.AddWithValue("IDPROVIDER", oParams.IdProvider)
        Dim da As New MySqlDataAdapter(oCommand)
        da.Fill(dt)
        Me.DataSource = dt
    End Sub
End Class
