' Tests two reports against a throwaway MySQL database that each test instance creates and drops.
' Each test builds only the tables and rows its report reads, runs the report on the shared
' connection, and turns the processed report into text lines. It then matches those lines against
' amounts formatted in the current culture.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports Xunit

Public Class ReportsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own database and tests
    ''' running in parallel never share tables.
    ''' </summary>
    Private ReadOnly DbName As String = "test_reports_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Private ReadOnly Conn As MySqlConnection

    Public Sub New()
        Using c As New MySqlConnection(TestEnv.ServerConnectionString)
            c.Open()
            Call New MySqlCommand("CREATE DATABASE " & DbName, c).ExecuteNonQuery()
        End Using
        ' The database name is concatenated directly onto the server string, so that string must
        ' end with a separator.
        Conn = New MySqlConnection(TestEnv.ServerConnectionString & "Database=" & DbName & ";")
        Conn.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' This connection is closed first so it does not hold the database while the second
        ' connection drops it.
        Conn.Dispose()
        Using c As New MySqlConnection(TestEnv.ServerConnectionString)
            c.Open()
            Call New MySqlCommand("DROP DATABASE IF EXISTS " & DbName, c).ExecuteNonQuery()
        End Using
    End Sub

    Private Sub Exec(ByVal sql As String)
        Call New MySqlCommand(sql, Conn).ExecuteNonQuery()
    End Sub

    ''' <summary>The lines the report shows once processed, as the viewer shows them after RefreshReport
    ''' (the viewer control itself is left out: WinForms controls made on parallel test threads crash Mono).</summary>
    Private Shared Function Show(ByVal report As Telerik.Reporting.Report) As String()
        Return New Telerik.Reporting.Processing.Report(report).Lines.ToArray()
    End Function

    ''' <summary>A row pattern: its label, then used, units and the four amounts as the report formats them.</summary>
    Private Shared Function Row(ByVal label As String, ByVal used As Integer, ByVal units As Decimal, ByVal ParamArray amounts As Decimal()) As String
        ' Each piece is regex-escaped because currency and decimal symbols, such as a dot, are
        ' regex metacharacters.
        Dim parts As New List(Of String) From {Regex.Escape(label), used.ToString(), Regex.Escape(String.Format(CultureInfo.CurrentCulture, "{0:N2}", units))}
        parts.AddRange(amounts.Select(Function(a) Regex.Escape(Money(a))))
        ' The pattern is anchored only at the end, so a leading code such as 99213 before the
        ' label still matches.
        Return String.Join("\s+", parts) & "$"
    End Function

    <Fact>
    Public Sub ProcedureReportSumsPaidAndAdjustedPerProcedure()
        Exec("CREATE TABLE PROCCODE (ID INT PRIMARY KEY, CODE CHAR(10), NAME VARCHAR(60))")
        Exec("CREATE TABLE TRANSACT (ID INT PRIMARY KEY, IDCLAIMS INT, IDPROCCODE INT, SERVFROM DATE, UNITSDAYS DECIMAL(10,2), UNITSCHARG DECIMAL(12,2))")
        Exec("CREATE TABLE PAYNADJ (ID INT PRIMARY KEY, IDCLAIMS INT, PNBTYPE INT)")
        Exec("CREATE TABLE PAYNADJDETAILS (ID INT PRIMARY KEY, IDPAYNADJ INT, IDTRANSACT INT, AMOUNT DECIMAL(12,2))")
        Exec("INSERT INTO PROCCODE VALUES (1,'99213','Office visit'),(2,'99214','Long visit'),(3,'90000','Not chosen')")
        ' Transaction 4 falls in April, outside the date range, and transaction 5 uses procedure
        ' 3, which is not chosen, so the report must leave both out.
        Exec("INSERT INTO TRANSACT VALUES (1,1,1,'2026-03-02',1,100),(2,1,1,'2026-03-20',2,50),(3,2,2,'2026-03-05',1,200)," &
             "(4,3,2,'2026-04-01',1,999),(5,2,3,'2026-03-05',1,70)")
        ' Payment 1 and adjustment 3 count; refund 4 and billed 2 do not.
        Exec("INSERT INTO PAYNADJ VALUES (1,1,1),(2,1,3),(3,2,4),(4,1,2),(5,2,1)")
        ' Applied to transactions: Office visit gets 60 paid and 10 adjusted, while the 50 from
        ' billed record 4 is ignored; Long visit gets 120 paid, while the refund of 5 is ignored.
        Exec("INSERT INTO PAYNADJDETAILS VALUES (1,1,1,60),(2,5,3,120),(3,2,1,10),(4,3,3,5),(5,4,2,50)")

        Dim params As New ReportsLibrary.ProcedureReport.ReportParams With {
            .FromDate = #3/1/2026#, .ToDate = #3/31/2026#, .Ids = "1, 2"}
        Dim lines = Show(New ReportsLibrary.ProcedureReport(params, Conn).RunReport())

        ' Single fails unless exactly one line starts with each code, so a procedure printed twice
        ' also fails the test.
        Dim row1 = lines.Single(Function(l) l.TrimStart.StartsWith("99213"))
        Dim row2 = lines.Single(Function(l) l.TrimStart.StartsWith("99214"))
        Dim totals = lines.Single(Function(l) l.Contains("Grand Totals:"))
        Assert.DoesNotContain(lines, Function(l) l.Contains("90000"))
        ' Used, units, charges, paid, adjusted, balance.
        Assert.Matches(Row("Office visit", 2, 3, 150, 60, 10, 80), row1)
        Assert.Matches(Row("Long visit", 1, 1, 200, 120, 0, 80), row2)
        ' Totals add the rows: 2 + 1 used, 150 + 200 charges, and a balance of 350 − 180 − 10 =
        ' 160.
        Assert.Matches(Row("Grand Totals:", 3, 4, 350, 180, 10, 160), totals)
    End Sub

    <Fact>
    Public Sub EStatementHandsEachClaimItsDiagnosesLinesAndTotal()
        Exec("CREATE TABLE CLAIMS (ID INT PRIMARY KEY, IDPATIENT INT, DOS DATE, IDRENDPROV INT, IDDIAGNOS1 INT, IDDIAGNOS2 INT, " &
             "IDDIAGNOS3 INT, IDDIAGNOS4 INT, IDDIAGNOS5 INT, IDDIAGNOS6 INT)")
        Exec("CREATE TABLE DIAGNOS (ID INT PRIMARY KEY, CODE CHAR(10))")
        Exec("CREATE TABLE PHYS (ID INT PRIMARY KEY, CODE CHAR(10), LASTNAME CHAR(30), FIRSTNAME CHAR(30))")
        Exec("CREATE TABLE PROCCODE (ID INT PRIMARY KEY, CODE CHAR(10), NAME VARCHAR(60))")
        Exec("CREATE TABLE TRANSACT (ID INT PRIMARY KEY, IDCLAIMS INT, IDPROCCODE INT, SERVFROM DATE, SERVTO DATE, UNITSCHARG DECIMAL(12,2))")
        Exec("CREATE TABLE PAYNADJ (ID INT PRIMARY KEY, IDCLAIMS INT, PNBTYPE INT, PNBDATE DATE, AMOUNT DECIMAL(12,2))")
        Exec("INSERT INTO DIAGNOS VALUES (1,'J01'),(2,'R05')")
        Exec("INSERT INTO PHYS VALUES (1,'DR1','House','Greg')")
        Exec("INSERT INTO PROCCODE VALUES (1,'99213','Office visit'),(2,'87880','Strep test')")
        ' Claim 2's diagnoses sit in the first and third slots, so the expected "J01, R05" shows
        ' that the empty second slot is skipped.
        Exec("INSERT INTO CLAIMS VALUES (2,1,'2026-03-02',1,1,NULL,2,NULL,NULL,NULL),(3,1,'2026-03-09',1,2,NULL,NULL,NULL,NULL,NULL),(4,1,'2026-03-10',1,1,NULL,NULL,NULL,NULL,NULL)")
        Exec("INSERT INTO TRANSACT VALUES (1,2,1,'2026-03-02','2026-03-02',100),(2,2,2,'2026-03-02','2026-03-02',40),(3,3,1,'2026-03-09','2026-03-09',75)")
        Exec("INSERT INTO PAYNADJ VALUES (1,2,1,'2026-03-20',60),(2,2,3,'2026-03-20',20),(3,2,2,'2026-03-03',140)")

        Dim params As New ReportsLibrary.EStatementReport.ReportParams
        params.Ids.AddRange({2, 3})
        Dim lines = Show(New ReportsLibrary.EStatementReport(params, Conn).RunReport())

        ' Claims come newest first; each claim's lines, payments and total sit under it.
        Dim at3 = Array.FindIndex(lines, Function(l) l.Trim = "Diagnosis: R05")
        Dim at2 = Array.FindIndex(lines, Function(l) l.Trim = "Diagnosis: J01, R05")
        Assert.InRange(at3, 0, at2 - 1)
        ' Claim 4 was not chosen.
        Assert.DoesNotContain(lines, Function(l) l.Trim = "Diagnosis: J01")
        ' Claim 3 is dated later, so it prints first; splitting at claim 2's diagnosis line gives
        ' each claim its own block.
        Dim first = lines.Take(at2).ToArray(), second = lines.Skip(at2).ToArray()
        Assert.Contains(first, Function(l) l.Contains("Claim Total:") AndAlso l.EndsWith(Money(75)))
        Assert.Contains(second, Function(l) l.Contains("Strep test") AndAlso l.EndsWith(Money(40)))
        Assert.Contains(second, Function(l) l.Contains("Payment") AndAlso l.EndsWith(Money(60)))
        Assert.Contains(second, Function(l) l.Contains("Adjustment") AndAlso l.EndsWith(Money(20)))
        Assert.DoesNotContain(second, Function(l) l.Contains("Billed"))
        ' Claim 2's total is its line charges alone, 100 + 40 = 140; the payment and adjustment
        ' are listed but not subtracted.
        Assert.Contains(second, Function(l) l.Contains("Claim Total:") AndAlso l.EndsWith(Money(140)))
    End Sub

    Private Shared Function Money(ByVal d As Decimal) As String
        ' Formats amounts as currency with two decimals in the current culture, so the expected
        ' values follow the runner's culture.
        Return String.Format(CultureInfo.CurrentCulture, "{0:C2}", d)
    End Function

End Class
