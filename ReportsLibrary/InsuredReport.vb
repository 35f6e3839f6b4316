Imports MySql.Data.MySqlClient

''' <summary>
''' Insured report: the patients who have the chosen insurance active at any coverage level, with
''' their phones, member ID and balance.
''' </summary>
Partial Public Class InsuredReport
    Inherits Telerik.Reporting.Report

    Private Connection As MySqlConnection
    Private Params As ReportParams

    Public Class ReportParams
        Public IdInsur As Integer = 0
        Public InsuranceName As String = ""
    End Class

    Public Sub New(ByVal oParams As ReportParams, ByVal oConnection As MySqlConnection)
        Params = oParams
        Connection = oConnection
        'Required by the Telerik Report Designer
        InitializeComponent()
        TxInsurance.Value = "Insurance: " & oParams.InsuranceName.Trim
    End Sub

    Public Function RunReport() As Telerik.Reporting.Report
        DataSource = LoadData()
        Return Me
    End Function

    Private Function LoadData() As DataTable
        Dim dt As New DataTable
        ' A patient matches when the insurance is active as primary, secondary, tertiary or
        ' independent; IDNO is the member ID of the patient's active primary coverage, blank when
        ' there is none.
        Dim sSQL As String = "SELECT P1.ID, P1.PAN, CONCAT(TRIM(P1.LASTNAME), ', ', TRIM(P1.FIRSTNAME)) AS PATIENTNAME, " &
            "P2.SSN, P2.HOMEPHONE, P2.WORKPHONE, IFNULL(PINS.IDNO, '') AS IDNO, P2.BALANCE " &
            "FROM PATIENT1 P1 INNER JOIN PATIENT2 P2 ON P2.ID = P1.ID " &
            "LEFT JOIN INSURDETAILS PINS ON P2.ID = PINS.IDPATIENT AND PINS.INSTYPE = 'Primary' AND PINS.ISACTIVE " &
            "LEFT JOIN INSURDETAILS SINS ON P2.ID = SINS.IDPATIENT AND SINS.INSTYPE = 'Secondary' AND SINS.ISACTIVE " &
            "LEFT JOIN INSURDETAILS TINS ON P2.ID = TINS.IDPATIENT AND TINS.INSTYPE = 'Tertiary' AND TINS.ISACTIVE " &
            "LEFT JOIN INSURDETAILS IINS ON P2.ID = IINS.IDPATIENT AND IINS.INSTYPE = 'Independent' AND IINS.ISACTIVE " &
            "WHERE PINS.IDINSUR = @IDINSUR OR SINS.IDINSUR = @IDINSUR OR TINS.IDINSUR = @IDINSUR OR IINS.IDINSUR = @IDINSUR " &
            "ORDER BY P1.LASTNAME, P1.FIRSTNAME"
        Dim oCommand As New MySqlCommand(sSQL, Connection)
        oCommand.Parameters.AddWithValue("IDINSUR", Params.IdInsur)
        Dim da As New MySqlDataAdapter(oCommand)
        da.Fill(dt)
        Return dt
    End Function
End Class
