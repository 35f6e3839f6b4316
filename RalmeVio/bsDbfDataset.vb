''' <summary>
''' Wraps one MySQL table, named at construction, with row lookups, saves and deletes that build SQL
''' from TableName and either pass it to DM helpers or execute it on DM.GetConnection, plus a bulk
''' load into FullDataset on a separate thread. Most readers go through GetRowById2, which fetches a
''' single row into a fresh DataSet on every call. The typed Get*ById helpers turn a missing row
''' into a fixed fallback value instead of failing. Saving goes through SaveRow or SaveRowById,
''' where an ID of 0 selects an insert and any other ID an update. Subclasses narrow the class to
''' one table.
''' </summary>
Public Class bsDbfDataset
    Enum DataChangeType As Byte
        RowDeleted
        RowAdded
        RowChanged
    End Enum
    ''' <summary>
    ''' Set to True only at the very end of a successful background load; it stays False if the
    ''' connection cannot be opened, so check it before reading FullDataset.
    ''' </summary>
    Public IsLoaded As Boolean = False
    ''' <summary>
    ''' Replaced with a new, empty DataSet before Fill runs, so its contents are complete only once
    ''' IsLoaded is True.
    ''' </summary>
    Public FullDataset As DataSet
    ''' <summary>
    ''' Concatenated directly into every SQL statement built here, so it must be a plain table name.
    ''' </summary>
    Protected TableName As String
    ''' <summary>
    ''' Only DeleteRowById raises this, with RowDeleted and the deleted ID; RowAdded and RowChanged
    ''' are never raised by this class.
    ''' </summary>
    Public Event DataChanged(ByVal type As DataChangeType, ByVal rowid As Integer)

    Public Sub New(ByVal lcTableName As String)
        Me.New(lcTableName, False)
    End Sub

    Public Sub New(ByVal lcTableName As String, ByVal IsCache As Boolean)
        TableName = lcTableName
    End Sub
    ''' <summary>
    ''' Starts the full-table load on a new thread and returns at once; the only completion signal
    ''' is IsLoaded turning True, and no event is raised.
    ''' </summary>
    Public Sub StartThreadDownloadData()
        Dim DownloadThread As New Threading.Thread(AddressOf _StartThreadDownloadData)
        DownloadThread.Start()
    End Sub
    Private Sub _StartThreadDownloadData()
        ' Opens a separate connection of its own from the Db* settings, rather than using
        ' DM.GetConnection, for use on the worker thread.
        Dim cn As New MySql.Data.MySqlClient.MySqlConnection("server=" & DbServer & ";uid=" & DbUserId & ";pwd=" & DbPassWord & ";database=" & DbName & ";port=" & DbPort)
        Try
            cn.Open()
        Catch ex As Exception
            ' A failure to open is swallowed and the method simply ends, leaving IsLoaded False
            ' and FullDataset unchanged.
            cn = Nothing
            Exit Sub
        End Try

        Dim da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("select * from " & TableName, cn)
        da.SelectCommand = cmd

        FullDataset = New DataSet
        da.Fill(FullDataset)
        ' Fill names the first table "Table" by default; renaming it lets callers index
        ' FullDataset.Tables by the table name.
        FullDataset.Tables(0).TableName = TableName
        cn.Close()
        cn = Nothing

        ' Set last, so IsLoaded being True means the Fill above has finished.
        IsLoaded = True
    End Sub
    ''' <summary>
    ''' The ID is compared as a quoted string literal here, unlike the unquoted ID in GetRowById2.
    ''' The method returns True whenever the command does not throw, even if no row matched, and
    ''' DataChanged fires after the delete has run.
    ''' </summary>
    Public Function DeleteRowById(ByVal CurId As Integer) As Boolean
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("delete from " + TableName + " where ID='" + Trim(CurId.ToString) + "' ", DM.GetConnection)
        cmd.ExecuteNonQuery()
        RaiseEvent DataChanged(DataChangeType.RowDeleted, CurId)
        Return True
    End Function
    Public Function GetRowsCount() As Integer
        ' count(ID) counts only rows with a non-null ID.
        Return DM.GetDataCount("select count(ID) from " + TableName)
    End Function
    ''' <summary>
    ''' The CLACON and INSTYPE subclasses call this overload to read every row when building their
    ''' cached lookups.
    ''' </summary>
    Public Overridable Function GetDataView() As DataView
        Return GetDataView(False)
    End Function
    ''' <summary>
    ''' Returns the whole table, with no ORDER BY, through DM.GetData.
    ''' </summary>
    Public Overridable Function GetDataView(ByVal IsReLoad As Boolean) As DataView
        Return DM.GetData("SELECT * FROM " & TableName)
    End Function
    ''' <summary>
    ''' Returns 0 for IDs below C_ID_FIRST or when no row is found; otherwise the table must have a
    ''' UNITADJ column.
    ''' </summary>
    Public Function GetUnitAdjById(ByVal Id As Integer) As Decimal
        Dim nUnitAdj As Decimal = 0
        If Id < C_ID_FIRST Then
            Return nUnitAdj
        End If

        Dim rw As DataRow = GetRowById2(Id)
        If rw Is Nothing Then
            Return nUnitAdj
        End If
        nUnitAdj = rw("UNITADJ")
        rw = Nothing
        Return nUnitAdj
    End Function
    ''' <summary>
    ''' Any ID below 1 gives an empty string without a query; a missing row gives the same empty
    ''' string.
    ''' </summary>
    Public Function GetCodeById(ByVal CurId As Integer) As String
        If CurId < 1 Then
            Return ""
        End If
        Dim rw As DataRow
        rw = GetRowById2(CurId)
        If rw Is Nothing Then
            Return ""
        End If
        Return rw("CODE")
    End Function
    ''' <summary>
    ''' A missing row yields 1 January 1900 as a sentinel date. The field value is converted without
    ''' a DBNull check, so a null date would make the Date conversion throw.
    ''' </summary>
    Public Function GetFieldDateById(ByVal Id As Integer, ByVal sField As String) As Date
        Dim rw As DataRow = GetRowById2(Id)
        Dim dRes As Date
        If rw Is Nothing Then
            dRes = New Date(1900, 1, 1)
        Else
            dRes = rw(sField)
        End If
        rw = Nothing
        Return dRes
    End Function
    ''' <summary>
    ''' This is the only typed getter that tolerates a missing column or a DBNull value; both cases,
    ''' like a missing row, give False.
    ''' </summary>
    Public Function GetFieldBooleanById(ByVal Id As Integer, ByVal sField As String) As Boolean
        Dim rw As DataRow = GetRowById2(Id)
        Dim Res As Boolean = False
        If Not rw Is Nothing Then
            If rw.Table.Columns.Contains(sField) Then
                If Not IsDBNull(rw(sField)) Then
                    Res = rw(sField)
                End If
            End If
        End If
        rw = Nothing
        Return Res
    End Function
    ''' <summary>
    ''' A missing row gives 0; otherwise the field is converted as it is, with no DBNull check.
    ''' </summary>
    Public Function GetFieldIntegerById(ByVal Id As Integer, ByVal sField As String) As Integer
        Dim rw As DataRow = GetRowById2(Id)
        Dim Res As Integer = 0
        If Not rw Is Nothing Then Res = rw(sField)
        rw = Nothing
        Return Res
    End Function
    ''' <summary>
    ''' The fallback for a missing row here is "???", not the empty string that GetCodeById,
    ''' GetNameById and GetCodeNameById return.
    ''' </summary>
    Public Function GetFieldStringById(ByVal Id As Integer, ByVal sField As String) As String
        Dim rw As DataRow = GetRowById2(Id)
        Dim Res As String
        If rw Is Nothing Then
            Res = "???"
        Else
            Res = rw(sField)
        End If
        rw = Nothing
        Return Res
    End Function
    ''' <summary>
    ''' A missing row gives 0; otherwise the field is converted without a DBNull check.
    ''' </summary>
    Public Function GetFieldDecById(ByVal Id As Integer, ByVal sField As String) As Decimal
        Dim rw As DataRow = GetRowById2(Id)
        Dim Res As Decimal
        If rw Is Nothing Then
            Res = New Decimal(0)
        Else
            Res = rw(sField)
        End If
        rw = Nothing
        Return Res
    End Function
    ''' <summary>
    ''' Only ID 0 short-circuits; other IDs go to GetRowById2, which returns Nothing for IDs below
    ''' C_ID_FIRST. Example: CODE " A1 " and NAME "Main " give "A1 Main".
    ''' </summary>
    Public Function GetCodeNameById(ByVal Id As Integer) As String
        If Id = 0 Then
            Return ""
        End If
        Dim rw As DataRow
        rw = GetRowById2(Id)
        If rw Is Nothing Then
            Return ""
        End If
        Return CStr(rw("CODE")).Trim + " " + CStr(rw("NAME")).Trim
    End Function
    ''' <summary>
    ''' ID 0 and a missing row both give an empty string; otherwise trimmed LASTNAME and FIRSTNAME
    ''' are joined by the string overload of GetFullName.
    ''' </summary>
    Public Function GetFullNameById(ByVal Id As Integer) As String
        If Id = 0 Then
            Return ""
        End If
        Dim rw As DataRow = GetRowById2(Id)
        If rw Is Nothing Then
            Return ""
        End If
        Return GetFullName(rw)
    End Function
    Public Function GetFullName(ByVal rw As DataRow) As String
        If rw Is Nothing Then
            Return "???"
        End If
        Dim sLastName As String = CStr(rw("LASTNAME")).Trim
        Dim sFirstName As String = CStr(rw("FIRSTNAME")).Trim
        Return GetFullName(sLastName, sFirstName)
    End Function
    ''' <summary>
    ''' Mirrors the DataRow overload for rows taken from a DataView.
    ''' </summary>
    Public Function GetFullName(ByVal rw As DataRowView) As String
        If rw Is Nothing Then
            Return "???"
        End If
        Dim sLastName As String = CStr(rw("LASTNAME")).Trim
        Dim sFirstName As String = CStr(rw("FIRSTNAME")).Trim
        Return GetFullName(sLastName, sFirstName)
    End Function
    ''' <summary>
    ''' The ", " separator is added only when both parts are non-empty: ("Last", "First") gives
    ''' "Last, First", ("Last", "") gives "Last", ("", "First") gives "First", and two empty strings
    ''' give "". Both arguments must be non-Nothing, because Length is read directly.
    ''' </summary>
    Public Function GetFullName(ByVal sLastName As String, ByVal sFirstName As String) As String
        If sLastName.Length > 0 Then
            If sFirstName.Length > 0 Then
                Return sLastName + ", " + sFirstName
            Else
                Return sLastName
            End If
        Else
            If sFirstName.Length > 0 Then
                Return sFirstName
            End If
        End If
        Return ""
    End Function
    Public Function GetNameById(ByVal CurId As Integer) As String
        If CurId = 0 Then
            Return ""
        End If
        Dim rw As DataRow
        rw = GetRowById2(CurId)
        If rw Is Nothing Then
            Return ""
        End If
        Return rw("NAME")
    End Function
    ''' <summary>
    ''' Queries the MARITAL table whatever TableName is, matching names that start with sName and
    ''' taking the alphabetically first one. For example, "Mar" becomes the pattern 'Mar%'. Returns
    ''' 0 when nothing matches.
    ''' </summary>
    Public Function GetMaritalStatusIdByName(ByVal sName As String) As Integer
        Dim Id As Integer = 0
        ' Backslashes are doubled because MySQL treats them as escapes inside string literals, and
        ' quotes are doubled so the value stays inside the literal.
        Dim rw As DataRow = DM.GetFirstRow("MARITAL WHERE NAME LIKE '" & Replace(Replace(sName, "\", "\\"), "'", "''") & "%' ORDER BY NAME")
        If Not rw Is Nothing Then Return rw("ID")
        Return Id
    End Function
    ''' <summary>
    ''' Get ID by CODE
    ''' </summary>
    Public Function GetIdByCode(ByVal sCode As String) As Integer
        ' The search value is uppercased and trimmed, but the CODE column is only trimmed, so
        ' whether stored lowercase codes match depends on the column's collation.
        sCode = sCode.ToUpper.Trim
        Return DM.GetDataFieldInt(String.Format("SELECT ID FROM {0} WHERE TRIM(CODE) = '{1}'", TableName, sCode.Replace("'", "''")))
    End Function
    Function GetIdByName(ByVal sName As String) As Integer
        ' Applies the same normalisation as GetIdByCode, compared against TRIM(NAME).
        sName = sName.ToUpper.Trim
        sName = sName.Replace("'", "''")
        Return DM.GetDataFieldInt(String.Format("SELECT ID FROM {0} WHERE TRIM(NAME) = '{1}'", TableName, sName))
    End Function
    Function GetCodeByName(ByVal sName As String) As String
        sName = sName.ToUpper.Trim
        Return DM.GetDataFieldString(String.Format("SELECT CODE FROM {0} WHERE TRIM(NAME) = '{1}'", TableName, sName.Replace("'", "''")))
    End Function
    ''' <summary>
    ''' Calls GetRowAddById(0), which returns a row shaped like the table but not added to it.
    ''' </summary>
    Public Function GetNewRow() As DataRow
        Return GetRowAddById(0)
    End Function
    Public Function GetRowPhysByIdPatient(ByVal IdPatient As Integer) As DataRow
        ' Reads PHYS through the patient's IDPHYSPROV in PATIENT2, regardless of this object's
        ' TableName.
        Return DM.GetDataRow("select * from PHYS where ID in (select IDPHYSPROV from PATIENT2 where ID=" & IdPatient.ToString & ")")
    End Function
    Public Function GetRowByIdClaim(ByVal IdClaim As Integer) As DataRow
        Return DM.GetDataRow("select * from " & TableName & " where IDCLAIMS = " & IdClaim.ToString)
    End Function
    ''' <summary>
    ''' ColumnName is placed in the SQL unquoted and unescaped, so it must be an existing column
    ''' name.
    ''' </summary>
    Public Function GetRowByForeignId(ByVal ColumnName As String, ByVal IdColumn As Integer) As DataRow
        Return DM.GetDataRow("select * FROM " & TableName & " where " & ColumnName & " = " & IdColumn.ToString)
    End Function
    Public Function GetRowByCode(ByVal sCode As String) As DataRow
        ' Unlike GetIdByCode, this uppercases and trims both sides, so the match ignores case and
        ' surrounding spaces.
        Return DM.GetDataRow("select * FROM " & TableName & " where upper(trim(code)) = '" & sCode.ToString.ToUpper.Trim.Replace("'", "''") & "'")
    End Function
    Public Function GetIdByStringField(ByVal sStringFieldValue As String, ByVal sStringField As String) As Integer
        ' sStringField is inserted as a column name; both it and the value are uppercased and
        ' trimmed before comparison.
        Return DM.GetDataFieldInt("select id FROM " & TableName & " where upper(trim(" & sStringField & ")) = '" & sStringFieldValue.ToString.ToUpper.Trim.Replace("'", "''") & "'")
    End Function
    ''' <summary>
    ''' Same as GetRowById2 with warnings turned off.
    ''' </summary>
    Public Function GetRowById(ByVal CurId As Integer) As DataRow
        Return GetRowById2(CurId)
    End Function
    Public Function GetRowById2(ByVal CurId As Integer) As DataRow
        Return GetRowById2(CurId, False)
    End Function
    ''' <summary>
    ''' ID 0 returns Nothing, with a warning only when IsShowWarning is set, and IDs below
    ''' C_ID_FIRST return Nothing silently. Other IDs are read into a new DataSet on each call, so
    ''' two calls for the same ID give separate row objects.
    ''' </summary>
    Public Function GetRowById2(ByVal CurId As Integer, ByVal IsShowWarning As Boolean) As DataRow
        Dim rw As DataRow = Nothing
        If CurId = 0 Then
            If IsShowWarning Then
                ShowError("Err3: Cannot find data in table: " & TableName & " , ID: 0")
            End If
            Return rw
        End If
        If CurId < C_ID_FIRST Then
            Return rw
        End If
        Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("select * from " & TableName & " where ID=" + Trim(CurId.ToString), DM.GetConnection)
        Dim da As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter
        da.SelectCommand = cmd
        Dim FromDataSet As New DataSet
        da.Fill(FromDataSet)
        If FromDataSet.Tables(0).Rows.Count = 0 Then
            ' row not found
            If IsShowWarning Then
                ShowError("Err2: Cannot find data in table: " & TableName & " , ID: " & CurId.ToString)
            End If
            rw = Nothing
        Else
            ' The first row is taken as the match, so ID is assumed to be unique.
            rw = FromDataSet.Tables(0).Rows(0)
        End If
        Return rw
    End Function
    ''' <summary>
    ''' ID 0 builds a blank row: the always-false WHERE 0 returns no data but still carries the
    ''' column schema, and NewRow creates a row from that schema that is not added to the table. For
    ''' any other ID, a missing row always reports two errors, the message and then the SQL text,
    ''' and returns Nothing.
    ''' </summary>
    Public Function GetRowAddById(ByVal CurId As Integer) As DataRow
        Dim rw As DataRow = Nothing
        If CurId = 0 Then
            rw = DM.GetData("select * from " & TableName & " where 0").Table.NewRow
            DM.ClearFieldsInNewRow(rw, TableName)
        Else
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("select * from " & TableName & " where ID=" + Trim(CurId.ToString), DM.GetConnection)
            Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
            da.SelectCommand = cmd
            Dim FromDataSet As New DataSet
            da.Fill(FromDataSet)
            If FromDataSet.Tables(0).Rows.Count = 0 Then
                ' row not found
                ShowError("Err1: Cannot find data in table: " & TableName & " , ID: " & CurId.ToString)
                ShowError(cmd.CommandText)
                rw = Nothing
            Else
                rw = FromDataSet.Tables(0).Rows(0)
            End If
        End If
        Return rw
    End Function
    ''' <summary>
    ''' Uses the row's own ID column to choose between insert (0) and update, and returns the ID
    ''' that was written.
    ''' </summary>
    Public Overridable Function SaveRow(ByVal rw As DataRow) As Integer
        Dim CurId As Integer = SaveRowById(rw, rw("ID"))
        rw = Nothing
        Return CurId
    End Function

    Public Overridable Function SaveRowById(ByVal rw As DataRow, ByVal CurId As Integer) As Integer
        If CurId = 0 Then
            ' insert
            Dim nNewId As Integer = PK.GetNewId
            rw("ID") = nNewId
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand = DS.GetInsertCommand(TableName, rw, nNewId, DM.GetConnection)
            cmd.ExecuteNonQuery()
            Return nNewId
        Else
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand
            ' A blank or foreign row may hold an ID below 1; stamping CurId keeps the row's ID in
            ' step with the ID being updated. Example: SaveRowById(rw, 42) with rw("ID") = 0 sets
            ' it to 42 and returns 42.
            If CInt(rw("ID")) < 1 Then
                rw("ID") = CurId
            End If
            cmd = DS.GetUpdateCommand(TableName, rw, CurId, DM.GetConnection)
            cmd.ExecuteNonQuery()
            Return CurId
        End If
    End Function
    ''' <summary>
    ''' Counts rows other than CurId whose FieldName equals Value, so True means another row already
    ''' holds the value. Example: editing ID 5 when the value is stored only on ID 5 counts 0 and
    ''' returns False. FieldName is inserted unquoted.
    ''' </summary>
    Public Function ValueIsNotUnique(ByVal FieldName As String, ByVal Value As String, ByVal CurId As Integer) As Boolean
        Dim lnCount As Integer = DM.GetDataCount(String.Format("SELECT count(*) from {0} where {1} = '{2}' and ID <> {3}", TableName, FieldName, Value.Replace("'", "''"), CurId))
        Return lnCount > 0
    End Function
    ''' <summary>
    ''' Differs from the three-argument overload only in fixing Width at 0.
    ''' </summary>
    Public Function NewColumnText(ByVal lcField As String, ByVal lcCaption As String) As bsReadOnlyColumn
        Dim col As New bsReadOnlyColumn
        col.MappingName = lcField
        col.HeaderText = lcCaption
        col.Width = 0
        col.ReadOnly = True
        Return col
    End Function
    Public Function NewColumnText(ByVal lcField As String, ByVal lcCaption As String, ByVal lnWidth As Integer) As bsReadOnlyColumn
        Dim col As New bsReadOnlyColumn
        col.MappingName = lcField
        col.HeaderText = lcCaption
        col.Width = lnWidth
        col.ReadOnly = True
        Return col
    End Function
    ''' <summary>
    ''' Builds a read-only, centred checkbox column for the WinForms DataGrid.
    ''' </summary>
    Public Function NewColumnBoolean(ByVal lcField As String, ByVal lcCaption As String, ByVal lnWidth As Integer) As DataGridBoolColumn
        Dim col As New DataGridBoolColumn
        col.MappingName = lcField
        col.HeaderText = lcCaption
        col.Width = lnWidth
        col.ReadOnly = True
        col.Alignment = HorizontalAlignment.Center
        Return col
    End Function
End Class
