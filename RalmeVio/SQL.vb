''' <summary>
''' SQL wraps one MySqlCommand that runs a single statement with no result set. The constructor
''' builds the command from the text. The Add methods bind typed parameters by name, and Execute
''' runs the command. All parameters must be added before Execute, and the command text should use
''' the same names as placeholders.
''' </summary>
Public Class SQL
    Public CommandText As String
    Public SQLCommand As MySql.Data.MySqlClient.MySqlCommand

    Public Sub New(sCommandText As String)
        CommandText = sCommandText
        ' The command is bound to DM.GetConnection when the object is created, not when it runs.
        SQLCommand = New MySql.Data.MySqlClient.MySqlCommand(CommandText, DM.GetConnection)
    End Sub ' ----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns True whenever ExecuteNonQuery raises nothing. The affected-row count is discarded,
    ''' so an update that matches no rows still counts as success.
    ''' </summary>
    Public Function Execute() As Boolean
        Try
            SQLCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' CommandText still holds the placeholders such as @ID, so the message shows the SQL
            ' without the bound values.
            MsgBox(CS_SAVINGERROR + vbCr + ex.ToString + vbCr + "Command: " + SQLCommand.CommandText.ToString())
            Return False
        End Try

        ' After a successful Execute SQLCommand is Nothing, so an SQL object runs once. After a
        ' failure the command is kept and can be run again.
        SQLCommand.Dispose()
        SQLCommand = Nothing
        Return True
    End Function ' ------------------------------------------------------------------------------------------------
    Public Sub AddString(ParName As String, Str As String)
        SQLCommand.Parameters.Add(ParName, MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Str
    End Sub ' ----------------------------------------------------------------------------------------------------
    Public Sub AddInteger(ParName As String, n1 As Integer)
        SQLCommand.Parameters.Add(ParName, MySql.Data.MySqlClient.MySqlDbType.Int32).Value = n1
    End Sub ' ----------------------------------------------------------------------------------------------------
    Public Sub AddDecimal(ParName As String, n1 As Decimal)
        SQLCommand.Parameters.Add(ParName, MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = n1
    End Sub ' ----------------------------------------------------------------------------------------------------
    Public Sub AddBoolean(ParName As String, l1 As Boolean)
        SQLCommand.Parameters.Add(ParName, MySql.Data.MySqlClient.MySqlDbType.Bit).Value = l1
    End Sub ' ----------------------------------------------------------------------------------------------------
    Public Sub AddDate(ParName As String, d1 As Date)
        SQLCommand.Parameters.Add(ParName, MySql.Data.MySqlClient.MySqlDbType.Date).Value = d1
    End Sub ' ----------------------------------------------------------------------------------------------------
End Class
