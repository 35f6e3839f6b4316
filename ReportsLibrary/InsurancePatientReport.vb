' Lists active patient insurance coverage in a Telerik report: on NeedDataSource a MySQL query
' joins coverage to patient and insurer rows, and the filled table becomes the data source.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports MySql.Data.MySqlClient

Partial Public Class InsurancePatientReport
    Inherits ReportBase

    Dim oConn As MySqlConnection
    ''' <summary>
    ''' Zero means every insurer; any other value restricts the query to that insurer's ID.
    ''' </summary>
    Dim IdInsur As Integer = 0

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub New(ByVal oConn As MySqlConnection, ByVal RepName As String, ByVal Header1 As String, ByVal Header2 As String, ByVal IdInsur As Integer)
        MyBase.New(RepName, Header1, Header2)
        Me.oConn = oConn
        Me.IdInsur = IdInsur
        InitializeComponent()
    End Sub

    Private Sub InsurancePatientReport_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource

        Dim sSQL As String = ""

        ' Positional GROUP BY keeps one row per insurer, PAN and type; rows sort by last name,
        ' first name, PAN, then type.
        sSQL = "SELECT I.ID,I.NAME,P1.PAN, P1.LASTNAME,P1.FIRSTNAME, P1.MIDDLENAME,P2.DOB, TRIM(INSTYPE) AS INSTYPE, IDNO,GROUPNO, STDATE FROM INSURDETAILS IDET " + _
                "INNER JOIN PATIENT1 P1 ON P1.ID = IDET.IDPATIENT " + _
                "INNER JOIN PATIENT2 P2 ON P2.ID = IDET.IDPATIENT " + _
                "INNER JOIN INSUR I ON I.ID = IDET.IDINSUR " + _
                "WHERE ISACTIVE " & CStr(IIf(IdInsur = 0, "", " AND I.ID = " & Me.IdInsur)) & _
                " GROUP BY 1,3,8  ORDER BY 4,5,3,8"

        Dim cmd As New MySqlCommand(sSQL, oConn)
        Dim da As New MySqlDataAdapter(cmd)
        Dim dt As New DataTable()
        da.Fill(dt)
        Me.DataSource = dt

    End Sub

End Class
