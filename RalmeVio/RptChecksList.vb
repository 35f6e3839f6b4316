Imports MySql.Data.MySqlClient
''' <summary>
''' Lists the checks dated from DateFrom to DateTo (both included): date, check number, pay type,
''' amount and the balance left to apply, with totals. FrChecks sets the two dates.
''' </summary>
Partial Public Class RptChecksList
    Inherits Telerik.Reporting.Report

    Public DateFrom As Date
    Public DateTo As Date

    Public Sub New()
        InitializeComponent()
        ' The print date is fixed when the report is constructed, not when it renders.
        TxPrintDate.Value = Today.ToString("MM/dd/yyyy")
    End Sub

    Private Sub RptChecksList_NeedDataSource(sender As Object, e As EventArgs) Handles Me.NeedDataSource
        TxLine2.Value = " Date From " & DateFrom.ToString("MM/dd/yyyy") & " to " & DateTo.ToString("MM/dd/yyyy")
        Dim dt As New DataTable("CHECKS")
        Using com As New MySqlCommand("select CHECKS.DATE, CHECKS.NAME, IFNULL(PAYTYPE.NAME,'') as PAYTYPE, CHECKS.AMOUNT, CHECKS.BALANCE " &
                                      "from CHECKS left outer join PAYTYPE on PAYTYPE.ID=CHECKS.IDPAYTYPE " &
                                      "where CHECKS.DATE between @DATEFROM and @DATETO order by CHECKS.DATE, CHECKS.NAME", Main.DM.GetConnection)
            com.Parameters.Add("@DATEFROM", MySqlDbType.Date).Value = DateFrom.Date
            com.Parameters.Add("@DATETO", MySqlDbType.Date).Value = DateTo.Date
            If com.Connection.State <> ConnectionState.Open Then com.Connection.Open()
            Using da As New MySqlDataAdapter(com)
                da.Fill(dt)
            End Using
        End Using
        Me.DataSource = dt.DefaultView
    End Sub
End Class
