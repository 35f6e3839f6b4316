' Wraps the MySQL connector for the rest of DataManager. A single shared connection in
' DbConnection is opened lazily, checked with a ping, and reused by ExecuteProc, the Execute
' overloads and createDeleteCommand. The select, update and insert builders instead each open a
' fresh connection through GetNewConnectionForAdapter. The create*Command methods turn a
' DataTable's columns into parameterised SQL whose parameters are bound by SourceColumn, so a data
' adapter can fill them from each row. Most failures are shown to the user and become False or a
' quiet return rather than an exception.
Imports RalmeVio.Classes
Imports MySql.Data.MySqlClient
Imports RalmeVio.Utilities
Imports System.Text


Partial Class DataManager

#Region " MySql Methods "

    ''' <summary>
    ''' The text is built as "CALL name();", so only procedures without arguments can be run this
    ''' way, and procName goes into the SQL unchanged.
    ''' </summary>
    Friend Function ExecuteProc(ByVal procName As String) As Boolean
        Dim command As MySqlCommand = New MySqlCommand("CALL " + procName + "();", GetConnection)
        command.CommandTimeout = 0   'no timeout

        Try
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Errors are shown through mse with the stack trace, and the caller only sees False.
            mse("Er342" + en + ex.Message + en + ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every backslash in the whole command is doubled, so a single backslash inside a quoted
    ''' literal survives MySQL's escape handling. Callers must therefore pass unescaped text. The
    ''' two- and three-command overloads below do not do this doubling.
    ''' </summary>
    Friend Function Execute(ByVal cSQLcommand As String) As Boolean

        cSQLcommand = cSQLcommand.Replace("\", "\\")
        Dim command As MySqlCommand = New MySqlCommand(cSQLcommand, GetConnection)

        Try
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ms("Er342" + en + ex.Message + en + "Command: " + cSQLcommand + en + ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The commands run one after another on the shared connection with no transaction. If the
    ''' second fails, the first has already run and the result is still False.
    ''' </summary>
    Friend Function Execute(ByVal cSQLcommand1 As String, ByVal cSQLcommand2 As String) As Boolean

        Dim command As MySqlCommand

        Try
            command = New MySqlCommand(cSQLcommand1, GetConnection)
            command.ExecuteNonQuery()

            command = New MySqlCommand(cSQLcommand2, GetConnection)
            command.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ms(ex.Message + vbCr + "Command: " + cSQLcommand1 + vbCr + "Command2: " + cSQLcommand2, "DM.Execute2")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same as the two-command form: commands that already ran stay applied when a later one fails,
    ''' and the message names all three.
    ''' </summary>
    Friend Function Execute(ByVal cSQLcommand1 As String, ByVal cSQLcommand2 As String, ByVal cSQLcommand3 As String) As Boolean

        Dim command As MySqlCommand

        Try
            command = New MySqlCommand(cSQLcommand1, GetConnection)
            command.ExecuteNonQuery()

            command = New MySqlCommand(cSQLcommand2, GetConnection)
            command.ExecuteNonQuery()

            command = New MySqlCommand(cSQLcommand3, GetConnection)
            command.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ms(ex.Message + vbCr + "Command1: " + cSQLcommand1 + vbCr + "Command2: " + cSQLcommand2 + vbCr + "Command3: " + cSQLcommand3, "DM.Execute3")
            Return False
        End Try

    End Function

    Friend Sub createUpdateCommand(ByVal adapter As MySql.Data.MySqlClient.MySqlDataAdapter, ByVal dt As System.Data.DataTable, ByVal table As String)
        Dim cmd As MySqlCommand
        Dim updateScript As String
        Dim param As MySqlParameter

        Try
            Dim sb As New StringBuilder
            sb.Append("UPDATE " + table + " SET ")

            ' A flag is used instead of testing i = 0 because the ID column may come first and is
            ' skipped. The first appended column must still get no leading comma.
            Dim first As Boolean = True

            For i As Integer = 0 To dt.Columns.Count - 1
                If first = True Then
                    '/ avoiding updating the ID column (primary key)
                    If Not dt.Columns(i).ColumnName.ToUpper.Equals("ID") Then
                        sb.Append(dt.Columns(i).ColumnName + " = @" + dt.Columns(i).ColumnName)
                        first = False
                    End If
                Else
                    '/ avoiding updating the ID column (primary key)
                    If Not dt.Columns(i).ColumnName.ToUpper.Equals("ID") Then
                        sb.Append(", " + dt.Columns(i).ColumnName + " = @" + dt.Columns(i).ColumnName)
                    End If
                End If

            Next
            sb.Append(" WHERE ID = @ID")

            updateScript = sb.ToString
            ' The command gets its own connection, not the shared DbConnection.
            cmd = New MySqlCommand(updateScript, GetNewConnectionForAdapter)
            cmd.Parameters.Clear()

            ' Every column gets a parameter, ID included, so the @ID in the WHERE clause is bound.
            ' SourceColumn lets the adapter take each value from the row being saved.
            For i As Integer = 0 To dt.Columns.Count - 1

                param = New MySqlParameter

                param.ParameterName = dt.Columns(i).ColumnName
                param.SourceColumn = dt.Columns(i).ColumnName


                ' Types are matched by CLR type name, and the smaller integer types are widened to
                ' Int32. An unlisted type only shows a message, and its parameter is still added
                ' with no type set.
                Select Case dt.Columns(i).DataType.ToString.ToUpper.Trim
                    Case "SYSTEM.SBYTE", "SYSTEM.BYTE", "SYSTEM.INT16", "SYSTEM.UINT16", "SYSTEM.INT32"
                        param.MySqlDbType = MySqlDbType.Int32
                    Case "SYSTEM.UINT32"
                        param.MySqlDbType = MySqlDbType.UInt32
                    Case "SYSTEM.INT64"
                        param.MySqlDbType = MySqlDbType.Int64
                    Case "SYSTEM.UINT64"
                        param.MySqlDbType = MySqlDbType.UInt64
                    Case "SYSTEM.DOUBLE"
                        param.MySqlDbType = MySqlDbType.Double
                    Case "SYSTEM.SINGLE"
                        param.MySqlDbType = MySqlDbType.Float
                    Case "SYSTEM.DECIMAL"
                        param.MySqlDbType = MySqlDbType.Decimal
                    Case "SYSTEM.DATETIME"
                        param.MySqlDbType = MySqlDbType.DateTime
                    Case "SYSTEM.BOOLEAN"
                        param.MySqlDbType = MySqlDbType.Bit
                    Case "SYSTEM.STRING"
                        param.MySqlDbType = MySqlDbType.String
                    Case Else
                        MessageBox.Show("Error while reading table:" + table + "  : Unknown Column Type " + dt.Columns(i).DataType.ToString())
                End Select

                cmd.Parameters.Add(param)
            Next

            adapter.UpdateCommand = cmd
            ' With None, the adapter does not copy any command output back into the DataRow after
            ' the update.
            adapter.UpdateCommand.UpdatedRowSource = UpdateRowSource.None

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Where and Sort are added as raw SQL, and an empty string leaves its clause out. For example,
    ''' table CLAIMS with Where "PAID=0" and Sort "ID" gives "SELECT * FROM CLAIMS WHERE PAID=0
    ''' Order By ID".
    ''' </summary>
    Friend Sub createSelectCommand(ByVal adapter As MySql.Data.MySqlClient.MySqlDataAdapter, ByVal table As String, Optional ByVal Where As String = "", Optional ByVal Sort As String = "")
        Dim cmd As MySqlCommand

        Try
            Dim selStr As String = "SELECT * FROM " + table
            If Where.Length > 0 Then
                selStr = selStr + " WHERE " + Where
            End If

            If Sort.Length > 0 Then
                selStr = selStr + " Order By " + Sort
            End If

            cmd = New MySqlCommand(selStr, GetNewConnectionForAdapter)
            adapter.SelectCommand = cmd

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every column is inserted, ID included, so the key must already be set in the row. The column
    ''' list and the @ placeholders are written in the same column order.
    ''' </summary>
    Friend Sub createInsertCommand(ByVal adapter As MySql.Data.MySqlClient.MySqlDataAdapter, ByVal dt As System.Data.DataTable, ByVal table As String)
        Dim cmd As MySqlCommand
        Dim insertScript As String
        Dim param As MySqlParameter
        Try
            Dim sb As New StringBuilder
            sb.Append("INSERT INTO " + table + " ( ")
            For i As Integer = 0 To dt.Columns.Count - 1
                If i = 0 Then
                    sb.Append(dt.Columns(i).ColumnName)
                Else
                    sb.Append(", " + dt.Columns(i).ColumnName)
                End If
            Next
            sb.Append(" ) VALUES (")

            For i As Integer = 0 To dt.Columns.Count - 1
                If i = 0 Then
                    sb.Append(" @" + dt.Columns(i).ColumnName)
                Else
                    sb.Append(", @" + dt.Columns(i).ColumnName)
                End If
            Next
            sb.Append(")")

            insertScript = sb.ToString
            cmd = New MySqlCommand(insertScript, GetNewConnectionForAdapter)
            cmd.Parameters.Clear()

            For i As Integer = 0 To dt.Columns.Count - 1

                param = New MySqlParameter

                param.ParameterName = dt.Columns(i).ColumnName
                param.SourceColumn = dt.Columns(i).ColumnName

                ' This mapping has no Int64, UInt64, Double or Single cases. Such columns reach
                ' Case Else, show the message, and keep an untyped parameter.
                Select Case dt.Columns(i).DataType.ToString.ToUpper.Trim
                    Case "SYSTEM.SBYTE", "SYSTEM.BYTE", "SYSTEM.INT16", "SYSTEM.UINT16", "SYSTEM.INT32"
                        param.MySqlDbType = MySqlDbType.Int32
                    Case "SYSTEM.UINT32"
                        param.MySqlDbType = MySqlDbType.UInt32
                    Case "SYSTEM.DECIMAL"
                        param.MySqlDbType = MySqlDbType.Decimal
                    Case "SYSTEM.DATETIME"
                        param.MySqlDbType = MySqlDbType.DateTime
                    Case "SYSTEM.BOOLEAN"
                        param.MySqlDbType = MySqlDbType.Bit
                    Case "SYSTEM.STRING"
                        param.MySqlDbType = MySqlDbType.String
                    Case Else
                        MessageBox.Show("Error while reading table: " + table + "  : Unknown Column Type " + dt.Columns(i).DataType.ToString())
                End Select

                cmd.Parameters.Add(param)
            Next

            adapter.InsertCommand = cmd
            adapter.InsertCommand.UpdatedRowSource = UpdateRowSource.None

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Friend Sub createDeleteCommand(ByVal adapter As MySql.Data.MySqlClient.MySqlDataAdapter, ByVal dt As System.Data.DataTable, ByVal table As String)
        Dim cmd As MySqlCommand
        Dim deleteScript As String
        Dim param As MySqlParameter
        Try

            deleteScript = "DELETE FROM " + table + " WHERE ID = @ID"

            cmd = New MySqlCommand(deleteScript, GetConnection)
            cmd.Parameters.Clear()

            For i As Integer = 0 To dt.Columns.Count - 1

                ' The column is matched case-insensitively, but the parameter keeps the column's
                ' own spelling.
                If dt.Columns(i).ColumnName.ToUpper.Equals("ID") Then
                    param = New MySqlParameter

                    param.ParameterName = dt.Columns(i).ColumnName
                    param.SourceColumn = dt.Columns(i).ColumnName

                    Select Case dt.Columns(i).DataType.ToString.ToUpper.Trim

                        Case "SYSTEM.SBYTE", "SYSTEM.BYTE", "SYSTEM.INT16", "SYSTEM.UINT16", "SYSTEM.INT32"
                            param.MySqlDbType = MySqlDbType.Int32
                        Case "SYSTEM.UINT32"
                            param.MySqlDbType = MySqlDbType.UInt32
                        Case "SYSTEM.DECIMAL"
                            param.MySqlDbType = MySqlDbType.Decimal
                        Case "SYSTEM.DATETIME"
                            param.MySqlDbType = MySqlDbType.DateTime
                        Case "SYSTEM.BOOLEAN"
                            param.MySqlDbType = MySqlDbType.Bit
                        Case "SYSTEM.STRING"
                            param.MySqlDbType = MySqlDbType.String
                        Case Else
                            MessageBox.Show("Error while reading table:" + table + "  : Unknown Column Type " + dt.Columns(i).DataType.ToString())
                    End Select

                    cmd.Parameters.Add(param)

                End If

            Next


            adapter.DeleteCommand = cmd
            adapter.DeleteCommand.UpdatedRowSource = UpdateRowSource.None

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    '//------------------------------------------MYSQL SPECIFIC METHODS-----------------------------------------------------------------

    Sub SetDatabaseVars()
        ' This replaces the server-wide sql_mode with only PAD_CHAR_TO_FULL_LENGTH, which needs an
        ' account allowed to set global variables. Both statements go through Execute, so a
        ' failure shows Er342 and the next statement still runs.
        Execute("SET GLOBAL sql_mode = 'PAD_CHAR_TO_FULL_LENGTH'")
        Execute("DROP DATABASE IF EXISTS TEST")
    End Sub


    ''' <summary>
    ''' Returns the shared connection and creates it on first use. If that first open fails, the
    ''' error is shown and Nothing is returned, so callers must expect Nothing.
    ''' </summary>
    Friend Function GetConnection() As MySqlConnection

        Dim r As Integer = 0

' r counts the passes through this retry label, so the connection is rebuilt at most a bounded
' number of times.
line1:
        r += 1

        If DbConnection Is Nothing Then
            DbConnection = New MySqlConnection(
                "server=" + DbServer + ";user id=" + DbUserId + ";" +
                "password=" + DbPassWord + ";database=" + DbName + ";" +
                "pooling=" + DbPooling + ";port=" + DbPort +
                ";Connection Timeout=999999;" + "default command timeout=240;Convert Zero Datetime=True;Functions Return String=true"
                )

            Try
                DbConnection.Open()
            Catch ex As Exception
                DbConnection = Nothing
                ShowError("Error MySql driver!" + vbCr + vbCr + ex.ToString + vbCr + vbCr + trGetStack())
                Return Nothing
            End Try

        End If

        ' An existing connection that was closed is reopened here. An exception from this Open is
        ' not caught, unlike the first open above.
        If DbConnection.State <> ConnectionState.Open Then
            DbConnection.Open()
        End If

        Try
            'Recreate the connection
            If Not DbConnection.Ping() And r <= 10 Then
                DbConnection = Nothing
                GoTo line1
            End If
        Catch ex As InvalidOperationException
            ' An InvalidOperationException about an open DataReader means the connection is busy,
            ' not dead, so it is ignored and the connection is returned. Any other
            ' InvalidOperationException is rethrown, and other exception types also propagate.
            If ex.Message.IndexOf("open DataReader", StringComparison.OrdinalIgnoreCase) >= 0 Then
                'its true I have  an open datareader but how can I close it if I am in the Ping command?
            Else
                Throw
            End If
        End Try



        Return DbConnection

    End Function

    ''' <summary>
    ''' Each call makes a new connection that is not stored anywhere, so the command or adapter
    ''' using it owns it. It uses a 20-second connect timeout instead of the shared connection's
    ''' much longer one.
    ''' </summary>
    Friend Function GetNewConnectionForAdapter() As MySqlConnection
        Dim DbConnection As MySqlConnection

        DbConnection = New MySqlConnection(
                "server=" + DbServer + ";user id=" + DbUserId + ";" +
                "password=" + DbPassWord + ";database=" + DbName + ";" +
                "pooling=" + DbPooling + ";port=" + DbPort +
                ";Connection Timeout=20;" + "default command timeout=240;Convert Zero Datetime=True;Functions Return String=true")

        If Not DbConnection Is Nothing Then
            If DbConnection.State <> ConnectionState.Open Then
                DbConnection.Open()
            End If
        End If

        Return DbConnection

    End Function

    ''' <summary>
    ''' Like GetNewConnectionForAdapter, but it targets the database named by db and leaves out the
    ''' Functions Return String option the other two connections set.
    ''' </summary>
    Friend Function GetNewConnection(ByVal db As String) As MySqlConnection
        Dim DbConnection As MySqlConnection

        DbConnection = New MySqlConnection(
                    "server=" + DbServer + ";user id=" + DbUserId + ";" +
                    "password=" + DbPassWord + ";database=" + db + ";" +
                    "pooling=" + DbPooling + ";port=" + DbPort +
                    ";Connection Timeout=20;" + "default command timeout=240;Convert Zero Datetime=True;")

        If Not DbConnection Is Nothing Then
            If DbConnection.State <> ConnectionState.Open Then
                DbConnection.Open()
            End If
        End If

        Return DbConnection

    End Function

    ''' <summary>
    ''' Closing first forces GetConnection to build a brand-new shared connection instead of reusing
    ''' the old one.
    ''' </summary>
    Friend Function GetReOpenConnection() As MySqlConnection
        CloseConnection()
        Return GetConnection()
    End Function

    ''' <summary>
    ''' Errors from Close are swallowed, and DbConnection ends as Nothing on every path, so the next
    ''' GetConnection rebuilds it.
    ''' </summary>
    Friend Sub CloseConnection()
        If DbConnection Is Nothing Then
            DbConnection = Nothing
            Exit Sub
        Else
            Try
                DbConnection.Close()
                DbConnection = Nothing
            Catch ex As Exception
            End Try
            DbConnection = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds multi-row INSERT statements as text, one string for each batchSize rows, each
    ''' starting with the same column header. For example, 5 rows with batchSize 2 give three
    ''' strings holding 2, 2 and 1 row tuples. The caller runs them.
    ''' </summary>
    Friend Function GetBatchMySQL_NOT_TESTED(ByVal Table As String, ByVal dt As DataTable, ByVal batchSize As Integer) As ArrayList
        Dim result As New ArrayList
        Dim insert As New StringBuilder("INSERT INTO " & Table & " ( ")

        For i As Integer = 0 To dt.Columns.Count - 1
            insert.Append(dt.Columns(i).ColumnName.ToString)
            If Not i = dt.Columns.Count - 1 Then
                insert.Append(", ")
            End If
        Next

        insert.Append(" ) VALUES ")
        Dim insertText As String = insert.ToString

        Dim count As Integer = 0

        For i As Integer = 0 To dt.Rows.Count - 1
            count += 1
            insert.Append(" ( ")
            For c = 0 To dt.Columns.Count - 1

                ' DBNull becomes NULL. Int32 and Decimal values are written with ToString, dates
                ' with DtoC and booleans with bts. Strings and any other type are single-quoted
                ' with embedded quotes doubled.
                If IsDBNull(dt.Rows(i)(c)) Then
                    insert.Append("NULL")
                Else
                Select Case dt.Columns(c).DataType.ToString.ToUpper.Trim
                    Case "SYSTEM.INT32"
                        insert.Append(dt.Rows(i)(c).ToString)
                    Case "SYSTEM.DECIMAL"
                        insert.Append(dt.Rows(i)(c).ToString)
                    Case "SYSTEM.DATETIME"
                        insert.Append(DtoC(dt.Rows(i)(c)))
                    Case "SYSTEM.BOOLEAN"
                        insert.Append(bts(dt.Rows(i)(c)))

                    Case "SYSTEM.STRING"
                        insert.Append("'" + dt.Rows(i)(c).ToString.Replace("'", "''") + "'")
                    Case Else
                        insert.Append("'" + dt.Rows(i)(c).ToString.Replace("'", "''") + "'")
                End Select
                End If
                If c <> dt.Columns.Count - 1 Then
                    insert.Append(",")
                End If
            Next

            insert.Append(" ) ")
            ' A comma follows a tuple only when more rows remain in the same batch, so each string
            ' ends without a trailing comma. If batchSize is 0 or negative, count never equals it,
            ' and all rows go into one string.
            If i <> dt.Rows.Count - 1 And count <> batchSize Then
                insert.Append(" , ")
            End If
            insert.AppendLine()
            If count = batchSize Then
                result.Add(insert.ToString)
                insert = New StringBuilder()
                insert.Append(insertText)
                count = 0
            End If
        Next

        ' The last partial batch is added here. A table with no rows returns an empty list.
        If count > 0 Then
            result.Add(insert.ToString)
        End If

        Return result
    End Function

#End Region

    ''' <summary>
    ''' These shorter overloads forward to the three-argument versions, passing Nothing when there
    ''' is no wait form, plus -1 and False.
    ''' </summary>
    Friend Function LoadAllDiagnosis() As Boolean
        Return LoadAllDiagnosis(Nothing, -1, False)
    End Function
    Friend Function LoadAllDiagnosis(ByVal oFrWaitLoading As FrWaitLoading) As Boolean
        Return LoadAllDiagnosis(oFrWaitLoading, -1, False)
    End Function

    Friend Function LoadalProcCode(ByVal oFrWaitLoading As FrWaitLoading) As Boolean
        Return LoadalProcCode(oFrWaitLoading, -1, False)
    End Function

    Friend Function LoadalProcCode() As Boolean
        Return LoadalProcCode(Nothing, -1, False)
    End Function


End Class
