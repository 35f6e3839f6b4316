' Builds a to-do report for one day or one week from MySQL data. The constructor keeps the
' parameters and connection and hides the group sections and page footer. RunReport must then be
' called: it sets the date parameters, fills the data source through GetData and returns this same
' report. GetData loads candidate rows with a date-range query, then keeps only rows whose
' recurrence rules match at least one checked day, asking CheckRecurrencesTasks about each day in
' turn.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing

Partial Public Class TodoReport
    Private Connection As MySql.Data.MySqlClient.MySqlConnection
    Private Params As ReportParams
    Public Enum ReportType
        Day
        Week
    End Enum

    Public Class ReportParams
        Public FromDate As Date
        Public ToDate As Date
        Public reportType As ReportType
    End Class

    Public Sub New(oParams As ReportParams, oConnection As MySql.Data.MySqlClient.MySqlConnection)
        Params = oParams
        Connection = oConnection
        InitializeComponent()
        GroupHeaderSection1.Visible = False
        ' Setting the height to zero as well as hiding the header keeps it from taking vertical
        ' space.
        GroupHeaderSection1.Height = Unit.Mm(0)
        GroupFooterSection1.Visible = False
        pageFooterSection1.Visible = False
    End Sub

    Public Function RunReport() As Report
        ' The report parameters receive month/day/year text, not Date values.
        Me.ReportParameters("FROMDATE").Value = Params.FromDate.ToString("MM/dd/yyyy")
        Me.ReportParameters("TODATE").Value = Params.ToDate.ToString("MM/dd/yyyy")
        Me.DataSource = GetData()
        Return Me
    End Function

    Private Function GetData() As DataTable
        Dim dt As New DataTable
        Dim Query As String
        ' SQL keeps rows that start on or before FromDate and either have LASTDATE after ToDate or
        ' have ISENDAFTER false; these are only candidates, and the loop below filters them by
        ' recurrence.
        Query = "SELECT T.*, CONCAT( TRIM(P.LASTNAME) , ', ', TRIM(P.FIRSTNAME)) as PATIENTNAME, IF(HIGH = 1,'HIGH','LOW') AS PRIORITY, IF(DONE = 1, 'Done','Not Done') as DONESTATUS FROM TODOLIST T LEFT JOIN PATIENT1 P ON P.ID = T.IDPAT  WHERE  ( DATE <= @DATEFROM AND LASTDATE > @DATETO ) OR ( DATE <= @DATEFROM AND NOT ISENDAFTER )ORDER BY TEXT"
        Dim command As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(Query, Connection)
        command.Parameters.AddWithValue("DATEFROM", Params.FromDate)
        command.Parameters.AddWithValue("DATETO", Params.ToDate)
        Dim da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(command)
        da.Fill(dt)
        Dim rw As DataRow
        For Each rw In dt.Rows
            ' A day report tests FromDate; a week report tests each day from FromDate to ToDate.
            Dim Found As Boolean = False
            Dim LastDay As Date = If(Params.reportType = ReportType.Week, Params.ToDate, Params.FromDate)
            Dim CheckDay As Date = Params.FromDate
            ' The loop stops at the first day that matches, so a row needs only one matching day
            ' to stay.
            While CheckDay.Date <= LastDay.Date And Not Found
                Found = CheckRecurrencesTasks(rw, CheckDay)
                CheckDay = CheckDay.AddDays(1)
            End While
            If Found Then
            Else
                ' Delete marks the row as deleted rather than taking it out of dt.Rows.
                rw.Delete()
            End If
        Next
        Return dt
    End Function

    Private Function CheckRecurrencesTasks(rw As DataRow, TodoDate As Date) As Boolean
        ' Daily tasks match any day they are asked about.
        If CBool(rw("ISDAILY")) = True Then
            Return True
        ElseIf CBool(rw("ISWEEKLY")) Then
            Dim WeekFound As Boolean = False
            Dim i As Integer
            Dim StartDate As Date
            For i = 0 To CInt(rw("OCCUR")) - 1
                ' With RECUR 2 and OCCUR 3, the windows start 0, 14 and 28 days after DATE, each
                ' seven days long; a day 15 days after DATE falls in the second window.
                StartDate = (CDate(rw("DATE"))).AddDays(i * CInt(rw("RECUR")) * 7)
                If ((StartDate) <= TodoDate And (TodoDate) < StartDate.AddDays(7)) Then
                    WeekFound = True
                    ' Setting i to OCCUR makes Next step past the upper bound, so the loop ends
                    ' after the first matching window.
                    i = CInt(rw("OCCUR"))
                End If
            Next
            If WeekFound Then
                If CBool(rw("ISSUN")) And TodoDate.DayOfWeek = DayOfWeek.Sunday Then
                    Return True
                ElseIf CBool(rw("ISMON")) And TodoDate.DayOfWeek = DayOfWeek.Monday Then
                    Return True
                ElseIf CBool(rw("ISTUE")) And TodoDate.DayOfWeek = DayOfWeek.Tuesday Then
                    Return True
                ElseIf CBool(rw("ISWED")) And TodoDate.DayOfWeek = DayOfWeek.Wednesday Then
                    Return True
                ElseIf CBool(rw("ISTHU")) And TodoDate.DayOfWeek = DayOfWeek.Thursday Then
                    Return True
                ElseIf CBool(rw("ISFRI")) And TodoDate.DayOfWeek = DayOfWeek.Friday Then
                    Return True
                ElseIf CBool(rw("ISSAT")) And TodoDate.DayOfWeek = DayOfWeek.Saturday Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        ElseIf CBool(rw("ISMONTHLY")) Then
            ' Only the day of the month is compared, so the task matches in every month.
            If TodoDate.Day = CInt(rw("MONTHLY")) Then
                Return True
            Else
                Return False
            End If
        End If
        ' Rows with no recurrence flag set never match, so GetData removes them.
        Return False
    End Function

End Class
