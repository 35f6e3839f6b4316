''' <summary>
''' Hands out sequential integer keys kept in a one-row table with P_KEY and GUID columns, using an
''' optimistic check so that several stations can share the counter. Each request reads the current
''' P_KEY and GUID. It then writes P_KEY plus one with a fresh random GUID, but only where both old
''' values still match, and returns the old P_KEY as the reserved key. A write that matches no row
''' means another station moved the counter first, so the read is repeated until a write succeeds.
''' The counter wraps from 99999 back to 1.
''' </summary>
Public Class ClaimsSerialNumbers
    Dim nCurNewPK As Integer = 0
    Dim nReservedPKLeft As Integer = 0
    Dim cTableInitialized As String = ""
    ''' <summary>
    ''' Random tag written with each reservation, so an update built from values another station has
    ''' already replaced matches no row.
    ''' </summary>
    Dim MyGuid As Integer = 0

    Public Function getSpecialPKeys(ByVal cTable As String) As Integer
        Return getPKeys(cTable, True)
    End Function

    Public Function GetNewId() As Integer
        Return getPKeys("CLAIMSSN", True)
    End Function


    Private Function getPKeys(cTable As String, lCheck As Boolean) As Integer
        Return _reservePKeys(cTable)
    End Function

    Private Function _reservePKeys(cTable As String) As Integer
        Dim nOldPKValue As Integer
        Dim nOldGUIDValue As Integer
        Dim command As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim commandInsert As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim lRowRead As Boolean = False

        cTableInitialized = cTable
        Dim rnd As Random = New Random()
        MyGuid = 0
        MyGuid = rnd.Next()
        Try
            command = New MySql.Data.MySqlClient.MySqlCommand("select P_KEY, GUID from " + cTable, DM.GetConnection)
            reader = command.ExecuteReader(CommandBehavior.SingleRow)
            If reader.Read() Then
                nOldPKValue = reader.GetInt32(0)
                nOldGUIDValue = reader.GetInt32(1)
                lRowRead = True
                reader.Close()
                reader = Nothing
                command.Dispose()
                command = Nothing
            Else
                reader.Close()
                reader = Nothing
                command.Dispose()
                command = Nothing
                ' An empty table is seeded with P_KEY 1 and GUID -1. The old values stay 0 and
                ' lRowRead stays False, so the update below is not retried and 0 is returned.
                commandInsert = New MySql.Data.MySqlClient.MySqlCommand("insert into " + cTable + " (ID,P_KEY, GUID) values (1," + (1).ToString + ", -1)", DM.GetConnection)
                commandInsert.ExecuteNonQuery()
                commandInsert.Dispose()
            End If
        Catch ex As Exception
            Main.ms(ex.Message, "R1")
        Finally
            If reader IsNot Nothing Then reader.Close()
            reader = Nothing
            If command IsNot Nothing Then command.Dispose()
            command = Nothing
            If commandInsert IsNot Nothing Then commandInsert.Dispose()
            commandInsert = Nothing
        End Try

        ' Update the last PK used
        Try
            ' Example: a row holding P_KEY 41 becomes 42 and 41 is returned; a row holding 99999
            ' becomes 1 and 99999 is returned.
            If nOldPKValue = 99999 Then
                commandInsert = New MySql.Data.MySqlClient.MySqlCommand("update " + cTable + " set P_KEY=" + (1).ToString() + ", GUID=" + MyGuid.ToString() + " where P_KEY=" + nOldPKValue.ToString() + " and GUID=" + nOldGUIDValue.ToString, DM.GetConnection)
            Else
                commandInsert = New MySql.Data.MySqlClient.MySqlCommand("update " + cTable + " set P_KEY=" + (nOldPKValue + 1).ToString() + ", GUID=" + MyGuid.ToString() + " where P_KEY=" + nOldPKValue.ToString() + " and GUID=" + nOldGUIDValue.ToString, DM.GetConnection)
            End If
            ' An update that matches nothing lost the key to another station; the key is read again.
            If commandInsert.ExecuteNonQuery() = 0 AndAlso lRowRead Then
                Return _reservePKeys(cTable)
            End If
            commandInsert.Dispose()
            commandInsert = Nothing

        Catch ex As Exception
            Main.ms(ex.Message)
            ' Any failure in the update returns -1. The Finally still disposes the command and
            ' closes the connection, as it also does when the retry above returns.
            Return -1
        Finally
            If commandInsert IsNot Nothing Then commandInsert.Dispose()
            commandInsert = Nothing
            DM.CloseConnection()
        End Try

        Return nOldPKValue
    End Function

End Class
