' Diagnostic tracing that appends timestamped lines about values, data rows and MySQL parameters
' to a log file under the user's local application-data folder. Tracing is on only while the
' environment variable below equals "1" or a marker file sits next to the log, and Enabled
' re-checks both on every call, so it can be switched on or off without a restart. Every Log
' method builds its text and funnels it through Write, and all of them share FormatValue's quoted,
' length-suffixed rendering.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports MySql.Data.MySqlClient

Friend NotInheritable Class SaveLengthTrace
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Any failure while reading the variable or probing the file counts as disabled instead of
    ''' throwing.
    ''' </summary>
    Friend Shared ReadOnly Property Enabled As Boolean
        Get
            Try
                If String.Equals(Environment.GetEnvironmentVariable("RALMEVIO_SAVE_LENGTH_TRACE"), "1", StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If

                Return File.Exists(GetEnableFilePath())
            Catch
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Every exception from creating the folder or appending is swallowed, so a tracing failure
    ''' never reaches the save code that called it.
    ''' </summary>
    Friend Shared Sub Write(ByVal message As String)
        If Not Enabled Then
            Return
        End If

        Try
            Dim traceDir As String = GetTraceDirectory()
            If Not Directory.Exists(traceDir) Then
                Directory.CreateDirectory(traceDir)
            End If

            ' The timestamp uses local time, and the file is opened and closed on each call, so
            ' there is no handle to release.
            File.AppendAllText(
                GetTraceFilePath(),
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " | " & message & Environment.NewLine)
        Catch
        End Try
    End Sub

    Friend Shared Sub LogValue(ByVal stage As String, ByVal name As String, ByVal value As Object)
        Write(stage & " | " & name & "=" & FormatValue(value))
    End Sub

    Friend Shared Sub LogRowField(ByVal stage As String, ByVal tableName As String, ByVal row As DataRow, ByVal fieldName As String)
        ' Returns early so the column lookup and formatting are skipped when tracing is off.
        If Not Enabled Then
            Return
        End If

        ' A null row, a detached row or an unknown column is logged as <missing> instead of
        ' throwing.
        If row Is Nothing OrElse row.Table Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) Then
            Write(stage & " | " & tableName & "." & fieldName & "=<missing>")
            Return
        End If

        ' A deleted row has only its original values left to read.
        Dim version As DataRowVersion = If(row.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Default)
        Write(stage & " | " & tableName & "." & fieldName & "=" & FormatValue(row(fieldName, version)))
    End Sub

    Friend Shared Sub LogRowState(ByVal stage As String, ByVal tableName As String, ByVal row As DataRow)
        If row Is Nothing Then
            Write(stage & " | " & tableName & ".RowState=<nothing>")
            Return
        End If

        Write(stage & " | " & tableName & ".RowState=" & row.RowState.ToString())
    End Sub

    Friend Shared Sub LogParameter(ByVal stage As String, ByVal tableName As String, ByVal parameter As MySqlParameter)
        If parameter Is Nothing Then
            Return
        End If

        Write(stage & " | " & tableName & "." & parameter.ParameterName & " type=" & parameter.MySqlDbType.ToString() & " size=" & parameter.Size.ToString() & " value=" & FormatValue(parameter.Value))
    End Sub

    ''' <summary>
    ''' Null becomes empty, then the name is trimmed and upper-cased, so " users " becomes "USERS"
    ''' and matches.
    ''' </summary>
    Friend Shared Function IsTargetTable(ByVal tableName As String) As Boolean
        Dim normalizedTableName As String = If(tableName, "").Trim.ToUpperInvariant
        Return normalizedTableName = "PATIENT1" OrElse
               normalizedTableName = "PATIENT2" OrElse
               normalizedTableName = "USERS" OrElse
               normalizedTableName = "USERSET"
    End Function

    ''' <summary>
    ''' Nothing and DBNull get distinct markers, so an unset value can be told apart from a database
    ''' null.
    ''' </summary>
    Private Shared Function FormatValue(ByVal value As Object) As String
        If value Is Nothing Then
            Return "<Nothing>"
        End If

        If Convert.IsDBNull(value) Then
            Return "<DBNull>"
        End If

        Dim textValue As String = Convert.ToString(value, CultureInfo.InvariantCulture)
        If textValue Is Nothing Then
            textValue = ""
        End If

        ' Line breaks are escaped before measuring, so len counts the escaped text: "a", CR, LF,
        ' "b" is logged as "a\r\nb" len=6, not 4.
        textValue = textValue.Replace(ChrW(13), "\r").Replace(ChrW(10), "\n")
        Return """" & textValue & """ len=" & textValue.Length.ToString()
    End Function

    Private Shared Function GetTraceDirectory() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "BravaZo", "Diagnostics")
    End Function

    Private Shared Function GetTraceFilePath() As String
        Return Path.Combine(GetTraceDirectory(), "save-length-trace.log")
    End Function

    Private Shared Function GetEnableFilePath() As String
        Return Path.Combine(GetTraceDirectory(), "SaveLengthTrace.enabled")
    End Function
End Class
