''' <summary>
''' Hands out integer keys from the first row of a counter table with P_KEY and GUID columns, by
''' default the table P_KEY. Each attempt reads that row and updates it to P_KEY+1 plus this call's
''' random GUID, but only where both values it read still match. It then rereads to confirm its own
''' GUID landed and returns the old P_KEY, so a row at 500/-1 yields 500 and leaves 501. An empty
''' table is seeded with C_ID_FIRST and GUID -1. After 100 failed attempts -1 comes back; a result
''' below 1 makes GetNewId warn and retry up to ten times, returning the last result.
''' </summary>
Public Class PrimaryKeys
    Private nCurNewPK As Integer = 0
    Private nReservedPKLeft As Integer = 0
    Private MyGuid As Integer = 0

    Public Function GetNewId() As Integer
        GetNewId = getPKeys("P_KEY", True)
    End Function
    Public Function GetNewId(ByVal cTable As String) As Integer
        GetNewId = getPKeys(cTable, True)
    End Function

    Private Function getPKeys(ByVal cTable As String, ByVal lCheck As Boolean) As Integer
        Dim lCurNew As Integer
        lCurNew = _reservePKeys(cTable)
        If lCheck AndAlso lCurNew < 1 Then
            Dim nCount As Integer
            nCount = 0
            Do While lCurNew < 1 And nCount < 10
                nCount += 1
                ms("Get new Primary Key error " & nCount.ToString & "/10" & vbCr & vbCr & "New key:" & lCurNew.ToString & " , table:" & _
                   cTable.ToString & vbCr & vbCr & GetStack(4) & vbCr & vbCr & "Data will be saved incorrect!")
                lCurNew = getPKeys(cTable, False)
            Loop
        End If
        getPKeys = lCurNew
    End Function

    Private Function _reservePKeys(ByVal cTable As String) As Integer
        'works with 2 records because post works with 2 being simultaneosly
        Dim nMaxRec As Integer
        nMaxRec = 100
        Dim MyCommand As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim MyCommand1 As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim MyCommand2 As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim MyReader As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim MyReader1 As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim i As Integer, lCurPK As Integer, lCurGuid As Integer             'reserve PK
        Dim lCheckPK As Integer, lCheckGuid As Integer   'check PK
        Dim Rnd As New Random()
        MyGuid = 0
        MyGuid = Rnd.Next()
        For i = 0 To nMaxRec - 1
            'Step 1: get current PK
            Try
                MyCommand = New MySql.Data.MySqlClient.MySqlCommand("select P_KEY, GUID from " & cTable, DM.GetConnection())
                MyReader = MyCommand.ExecuteReader(CommandBehavior.SingleRow)
                If MyReader.Read() Then
                    lCurPK = MyReader.GetInt32(0)
                    lCurGuid = MyReader.GetInt32(1)
                    MyReader.Close()
                    MyReader = Nothing
                    MyCommand.Dispose()
                    MyCommand = Nothing
                Else
                    'no record - write initial record
                    MyReader.Close()
                    MyReader = Nothing
                    MyCommand.Dispose()
                    MyCommand = Nothing
                    Dim MyCommand0 As New MySql.Data.MySqlClient.MySqlCommand("insert into " & cTable & " (ID,P_KEY, GUID) values (1," & C_ID_FIRST.ToString & ", -1)", DM.GetConnection())
                    MyCommand0.ExecuteNonQuery()
                    MyCommand0.Dispose()
                    Continue For
                End If
            Catch ex As Exception
                If MyReader IsNot Nothing Then
                    MyReader.Close()
                    MyReader = Nothing
                End If
                Continue For
            End Try

            'Step 2: reserve PK
            Try
                MyCommand1 = New MySql.Data.MySqlClient.MySqlCommand("update " & cTable & " set P_KEY=" & CStr(lCurPK + 1) & ", GUID=" _
                                                                     & CStr(MyGuid) & " where P_KEY=" & CStr(lCurPK) & " and GUID=" _
                                                                     & CStr(lCurGuid), DM.GetConnection())
                MyCommand1.ExecuteNonQuery()
                MyCommand1.Dispose()
                MyCommand1 = Nothing
                DM.CloseConnection()
            Catch ex As Exception
                Continue For
            End Try

            'check
            Try
                MyCommand2 = New MySql.Data.MySqlClient.MySqlCommand("select P_KEY, GUID from " & cTable & " where P_KEY=" & CStr(lCurPK + 1) _
                                                                     & " and GUID=" & CStr(MyGuid), DM.GetConnection())
                MyReader1 = MyCommand2.ExecuteReader(CommandBehavior.SingleRow)
                If MyReader1.Read() Then
                    lCheckPK = MyReader1.GetInt32(0)
                    lCheckGuid = MyReader1.GetInt32(1)
                    MyReader1.Close()
                    MyReader1 = Nothing
                    If lCheckPK = lCurPK + 1 And lCheckGuid = MyGuid Then
                        If MyCommand IsNot Nothing Then
                            MyCommand.Dispose()
                            MyCommand = Nothing
                        End If
                        If MyCommand2 IsNot Nothing Then
                            MyCommand2.Dispose()
                            MyCommand2 = Nothing
                        End If
                        If MyCommand1 IsNot Nothing Then
                            MyCommand1.Dispose()
                            MyCommand1 = Nothing
                        End If
                        Return lCurPK
                    Else
                        Continue For
                    End If
                Else
                    MyReader1.Close()
                    MyReader1 = Nothing
                End If
            Catch ex As Exception
            End Try

            If MyReader IsNot Nothing Then
                MyReader.Close()
                MyReader = Nothing
            End If
            If MyReader1 IsNot Nothing Then
                MyReader1.Close()
                MyReader1 = Nothing
            End If
            If MyCommand IsNot Nothing Then
                MyCommand.Dispose()
                MyCommand = Nothing
            End If
            If MyCommand2 IsNot Nothing Then
                MyCommand2.Dispose()
                MyCommand2 = Nothing
            End If
            If MyCommand1 IsNot Nothing Then
                MyCommand1.Dispose()
                MyCommand1 = Nothing
            End If
        Next
        ms("Bad tries:" & nMaxRec.ToString, "R4")
        _reservePKeys = -1
    End Function
End Class
