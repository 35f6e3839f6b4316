' Builds diagnostic text about a table's schema for reindexing and appends it to a log file. The
' text summarizes structure DataSets, whose first table has one row per field with FIELDNAME,
' STATUS, FIELDTYPE, FIELDLEN and FIELDDEC columns. GetImmediateRecheckStatus reloads the table's
' current and new structures and compares them. It then combines the comparison result with both
' column counts and the fields grouped by status. The helpers treat a missing DataSet or table as
' empty rather than failing.
Partial Public Class DataStructure
    Implements IDisposable

    'files structure info
    Dim TablesStructure As DataSet 'All tables info(fields)

#Region "events"
    'events
    Public Event BeforeStructureChanged As BeforeStructureChangedEventHandler
    Public Event AfterStructureChanged As AfterStructureChangedEventHandler
#End Region

    Private _CurTable As String 'Current Table

    Public dsTablesList As DataSet
    Public dvTablesList As DataView
    Public dtDbTables As DataTable


#Region "SC_ vars"
    'structure compare variables
#End Region

#Region "ST_ vars"
    'structure change variables
#End Region

    '2016-12-26
    Private dsCurrentTable As DataSet

    '2018-02-03
    Private oTables As Hashtable
    Private _oCurTable As TableInfo

    '2020-03-10

    Private dvCopay As DataView

    ''' <summary>
    ''' Uses Main.ExePath, but falls back to the app domain's base directory when reading it throws
    ''' or it is Nothing or blank.
    ''' </summary>
    Private Function GetReindexLogPath() As String
        Dim BasePath As String = ""

        Try
            BasePath = Main.ExePath
        Catch
        End Try

        If BasePath Is Nothing OrElse BasePath.Trim().Length = 0 Then
            BasePath = AppDomain.CurrentDomain.BaseDirectory
        End If

        Return IO.Path.Combine(BasePath, "reindex-schema.log")
    End Function

    ''' <summary>
    ''' Each message becomes one line of the form "yyyy-MM-dd HH:mm:ss | message". Any write failure
    ''' is swallowed, so logging never interrupts the caller.
    ''' </summary>
    Public Sub ReindexLog(ByVal message As String)
        Try
            IO.File.AppendAllText(GetReindexLogPath(), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " | " &
                                  message & Environment.NewLine)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Matches trimmed STATUS exactly and joins the trimmed FIELDNAMEs with commas. For example, if
    ''' only rows A and C match, the result is "A,C". Gives "" when there is no DataSet, no table or
    ''' no match.
    ''' </summary>
    Private Function GetStructureColumnsByStatus(ByVal dsTable As DataSet, ByVal status As String) As String
        Dim cols As New List(Of String)()

        If dsTable Is Nothing OrElse dsTable.Tables.Count = 0 Then
            Return ""
        End If

        For Each Row As DataRow In dsTable.Tables(0).Rows
            If Row("STATUS").ToString().Trim() = status Then
                cols.Add(Row("FIELDNAME").ToString().Trim())
            End If
        Next

        If cols.Count = 0 Then
            Return ""
        End If

        Return String.Join(",", cols.ToArray())
    End Function

    ''' <summary>
    ''' With no matches for a status, its label stays empty, as in "missing= old=B badLength=
    ''' badType=".
    ''' </summary>
    Private Function GetStructureDiagnostic(ByVal dsTable As DataSet) As String
        Return "missing=" & GetStructureColumnsByStatus(dsTable, SC_NEW) &
            " old=" & GetStructureColumnsByStatus(dsTable, SC_OLD) &
            " badLength=" & GetStructureColumnsByStatus(dsTable, SC_BADLEN) &
            " badType=" & GetStructureColumnsByStatus(dsTable, SC_BADTYPE)
    End Function

    ''' <summary>
    ''' Gives the first table's row count as text, or "0" when there is no DataSet or table.
    ''' </summary>
    Private Function GetStructureColumnCount(ByVal dsTable As DataSet) As String
        If dsTable Is Nothing OrElse dsTable.Tables.Count = 0 Then
            Return "0"
        End If

        Return dsTable.Tables(0).Rows.Count.ToString()
    End Function

    Private Function GetReindexConnectionInfo() As String
        Return "server=" & Main.DbServer & ";database=" & Main.DbName &
            ";user=" & Main.DbUserId & ";port=" & Main.DbPort &
            ";pooling=" & Main.DbPooling
    End Function

    ''' <summary>
    ''' Lists every field as name:type(len,dec) in row order, for example "ID:N(10,0),NAME:C(40,0)".
    ''' </summary>
    Private Function GetStructureColumnSnapshot(ByVal dsTable As DataSet) As String
        Dim cols As New List(Of String)()

        If dsTable Is Nothing OrElse dsTable.Tables.Count = 0 Then
            Return ""
        End If

        For Each Row As DataRow In dsTable.Tables(0).Rows
            cols.Add(Row("FIELDNAME").ToString().Trim() & ":" &
                Row("FIELDTYPE").ToString().Trim() & "(" &
                Row("FIELDLEN").ToString().Trim() & "," &
                Row("FIELDDEC").ToString().Trim() & ")")
        Next

        Return String.Join(",", cols.ToArray())
    End Function

    Private Function GetImmediateRecheckStatus(ByVal TableName As String) As String
        Dim dsCurrent As DataSet = GetTableStructure(TableName)
        ' Stops before comparing when the current structure cannot be read.
        If dsCurrent Is Nothing Then
            Return "ERROR current structure unavailable"
        End If

        Dim dsNew As DataSet = _GetNewTableStructure(TableName)
        Return _CompareStructures(dsCurrent, dsNew) & " actualColumns=" & GetStructureColumnCount(dsCurrent) &
            " expectedColumns=" & GetStructureColumnCount(dsNew) & " " & GetStructureDiagnostic(dsNew)
    End Function

End Class
