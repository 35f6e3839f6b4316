' Builds a Telerik report of patients whose claims list a given diagnosis in any of six diagnosis
' columns within a date range, optionally limited to one insurer. The caller passes parameters and
' a MySQL connection to the constructor, then calls RunReport. RunReport fills the header
' parameters, runs the query and binds the resulting table as the report's data source.
Imports MySql.Data.MySqlClient
Imports Telerik.Reporting.Drawing

Partial Public Class DiagnosisReport
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Supplied by the caller; nothing in this class closes or disposes it.
    ''' </summary>
    Private Connection As MySqlConnection
    Private Params As ReportParams
    Public Sub New(ByVal oParams As ReportParams, oConnection As MySqlConnection)
        Params = oParams
        Connection = oConnection
        InitializeComponent()
    End Sub

    Public Function RunReport() As Telerik.Reporting.Report
        ReportParameters("CODE").Value = Params.DiagnosCode
        ' PERIOD is display text only, with both dates formatted month/day/year and joined by " -
        ' ".
        ReportParameters("PERIOD").Value = Params.FromDate.ToString("MM/dd/yyyy") & " - " &
                                           Params.ToDate.ToString("MM/dd/yyyy")

        ' The query runs on every RunReport call, so each call rebinds fresh data.
        DataSource = GetData()
        Return Me
    End Function

    Private Function GetData() As DataTable
        Dim oData As New DataTable
        ' NAME and VISITS must keep these aliases, since the layout groups on Fields.NAME and sums
        ' Fields.VISITS. Claims with no insurer fall in the 'Patient Pay' group. GROUP BY 1,5 gives
        ' one row per PAN and insurer, and VISITS counts that patient's matching claims for that insurer.
        Dim sql As String = "SELECT P.PAN,trim(P.LASTNAME) as LASTNAME,trim(P.FIRSTNAME) as FIRSTNAME, trim(P.MIDDLENAME) as MI," &
                        "IFNULL(I.NAME,'Patient Pay') AS NAME, COUNT(PAN) AS VISITS " &
                        " FROM CLAIMS C " &
                        " INNER JOIN PATIENT1 P ON P.ID = C.IDPATIENT  " &
                        " LEFT JOIN INSUR I ON I.ID = C.IDINSUR " &
                        " WHERE (IDDIAGNOS1 = @IDDIAGNOS Or IDDIAGNOS2 = @IDDIAGNOS Or IDDIAGNOS3 = @IDDIAGNOS " &
                        " OR IDDIAGNOS4 = @IDDIAGNOS OR IDDIAGNOS5 = @IDDIAGNOS OR IDDIAGNOS6 = @IDDIAGNOS) " &
                        " AND C.DOS BETWEEN @FROMDATE AND @TODATE " & IIf(Params.IsAllInsurs = True, "", " AND C.IDINSUR = @IDINSUR") &
                        " GROUP BY 1,5 " &
                        " ORDER BY 2,3,1"
        Dim command As New MySqlCommand(sql, Connection)
        command.Parameters.AddWithValue("IDDIAGNOS", Params.IdDiagnos)
        command.Parameters.AddWithValue("FROMDATE", Params.FromDate)
        ' BETWEEN includes both FromDate and ToDate.
        command.Parameters.AddWithValue("TODATE", Params.ToDate)
        ' Always added, but only used by the SQL when IsAllInsurs is False.
        command.Parameters.AddWithValue("IDINSUR", Params.IdInsur)
        Dim da As New MySqlDataAdapter(command)
        da.Fill(oData)
        Return oData
    End Function

    ''' <summary>
    ''' IdDiagnos drives the filter, while DiagnosCode only feeds the header. IsAllInsurs defaults
    ''' to False, so IdInsur 0 filters unless set.
    ''' </summary>
    Public Class ReportParams
        Public IdDiagnos As Integer = 0
        Public FromDate As Date
        Public ToDate As Date
        Public IdInsur As Integer = 0
        Public IsAllInsurs As Boolean = False
        Public DiagnosCode As String = ""
    End Class
End Class
