''' <summary>
''' Reindexes the tables listed in a DataView and writes a status text into each listed row's STATUS
''' column. The row-based ReindexOneTable closes the Main.DM connection, marks the row as in
''' progress, reads and normalizes its TABLENAME, and hands it to the name-based overload, which
''' returns the result of Main.DS.CreateIndexForTable. The private helpers build SQL that creates a
''' free table from a structure DataSet and copy rows into or out of it. dvTablesList must hold a
''' view before the row-based overload is called.
''' </summary>
Public Class ReIndex

    Public dvTablesList As System.Data.DataView

    Private ST_REINDEX As String = "Reindex data..."


    Private ST_ERRREINDEXDATA As String = "Error: CDX file is locked!"

    Private ST_OK As String = "OK"

    ''' <summary>
    ''' Leaves dvTablesList as Nothing, so it must be assigned before ReindexOneTable(Integer) is
    ''' used.
    ''' </summary>
    Public Sub New()
        dvTablesList = Nothing
    End Sub


    Public Sub New(ByVal dv As DataView)
        dvTablesList = dv
    End Sub


    Public Function ReindexOneTable(ByVal CurRowIndex As Integer) As Boolean
        Main.DM.CloseConnection()

        ' Rows are read from the view's underlying Table, so CurRowIndex is a position in the
        ' table, not in the view's sorted or filtered order.
        dvTablesList.Table.Rows(CurRowIndex)("STATUS") = ST_REINDEX


        Dim DBName As String
        ' The name is trimmed and upper-cased, so " orders " becomes "ORDERS".
        DBName = Trim(dvTablesList.Table.Rows(CurRowIndex)("TABLENAME").ToString.ToUpper)

        ' A False result is shown as ST_ERRREINDEXDATA, whatever the cause of the failure.
        If ReindexOneTable(DBName) = False Then
            dvTablesList.Table.Rows(CurRowIndex)("STATUS") = ST_ERRREINDEXDATA
            Return False
        Else
            dvTablesList.Table.Rows(CurRowIndex)("STATUS") = ST_OK
            Return True
        End If
    End Function


    Public Function ReindexOneTable(ByVal TableName As String) As Boolean
        If Main.DS.CreateIndexForTable(TableName) = False Then
            Return False
        Else
            Return True
        End If
    End Function


    Private Function _CopyDataToTempTable(ByVal TableName As String, ByVal TempTable As String) As Boolean
        Dim sql As String
        ' select * matches columns by position, so both tables need the same column order.
        sql = "insert into " & TempTable & " select * from " & TableName
        If Not Main.DM.Execute(sql) Then
            mse("Cannot execute SQL:" & sql)
            Return False
        Else
            Return True
        End If
    End Function

    Private Function _CopyDataFromTempTable(ByVal TempTable As String, ByVal TableName As String) As Boolean
        Dim sql As String
        sql = "insert into " & TableName & " select * from " & TempTable
        If Not Main.DM.Execute(sql) Then
            ms("Cannot execute SQL:" & sql)
            Return False
        Else
            Return True
        End If
    End Function

    Private Function _CreateCopyStru(ByVal TableName As String, ByVal TempTableName As String) As Boolean
        Dim ds As DataSet
        ds = Main.DS.GetTableStructure(TableName)

        If Not _CreateTempTable(ds, TempTableName) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function _CreateTempTable(ByVal ds As DataSet, ByVal TempTableName As String) As Boolean
        Dim sql As String
        ' Each field clause added below ends with a comma.
        sql = "create table " & TempTableName & " FREE ("
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            Dim dr As DataRow = ds.Tables(0).Rows(i)

            Dim ftype As String = ds.Tables(0).Rows(i).Item("FIELDTYPE")
            Dim fname As String = ds.Tables(0).Rows(i).Item("FIELDNAME")
            Dim flen As Integer = ds.Tables(0).Rows(i).Item("FIELDLEN")
            Dim fdec As Integer = ds.Tables(0).Rows(i).Item("FIELDDEC")

            Select Case ftype
                Case "C"
                    sql = sql & fname & " C(" & CStr(flen).ToString.Trim & ") not null,"

                Case "D"
                    sql = sql & fname & " D(" & "8) not null,"

                Case "I"
                    sql = sql & fname & " I(" & "4) not null,"

                Case "L"
                    sql = sql & fname & " L(" & "1) not null,"


                Case "N"
                    ' Length 5 with no decimals becomes N(4). Length 10 with 2 decimals becomes
                    ' N(8,2).
                    If fdec = 0 Then
                        flen = flen - 1
                    Else
                        flen = flen - fdec
                    End If

                    If fdec = 0 Then
                        sql = sql & fname & " N(" & CStr(flen).ToString.Trim & ") not null,"
                    Else
                        sql = sql & fname & " N(" & CStr(flen).ToString.Trim & "," & CStr(fdec).ToString.Trim & ") not null,"
                    End If
                ' Any other type adds no column, so the created table has fewer columns than the
                ' source.
                Case Else
                    ms("? " & ftype)
            End Select
        Next

        ' Removes the comma left by the last field clause before the list is closed.
        sql = sql.Substring(0, sql.Length - 1)
        sql = sql & " )"

        If Not (Main.DM.Execute(sql)) Then
            mse("Cannot execute SQL:" & sql)
            Return False
        Else
            Return True
        End If
    End Function


End Class
