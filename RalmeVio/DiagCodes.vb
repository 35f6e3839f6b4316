' Caches the DIAGNOS table of diagnosis codes in a one-table DataSet, and reads, saves and deletes
' those codes either as arDiagCodes.drDiagCode objects or as raw DataRows. FullDataset is loaded
' lazily, once, by _IsLoadedFullDataset or GetDataView(connection), and IsLoaded marks it as
' present; views, combo data, lookups, SetPrimaryKey and FillFieldInTable all share that one
' table. When LC_UB04 is False, cached and ICD9 rows are limited to VER = 1. SaveRowById and
' DeleteRowById write to the database and then mirror the change into the cache, while
' SaveDiagCode and DeleteDiagCode touch only the database.
Imports MySql.Data.MySqlClient
Public Class DiagCodes
    ''' <summary>
    ''' Set True by either loader; while it is True nothing reloads, so setting it False makes the
    ''' next cache access query again.
    ''' </summary>
    Public IsLoaded As Boolean = False
    Public IsBuffered As Boolean = True
    Private FullDataset As DataSet

    Public Function GetNewDiagCode() As arDiagCodes.drDiagCode
        GetNewDiagCode = New arDiagCodes.drDiagCode
    End Function

    ' *****************************************************************************
    ' Return DataView
    ' *****************************************************************************
    Public Function GetDataView() As DataView
        If Not _IsLoadedFullDataset() Then
            Return Nothing
        End If
        ' Each call builds a new view over the shared cached table, so edits made through the view
        ' change the cache; AllowNew False stops rows being added through it.
        GetDataView = New DataView(FullDataset.Tables(0)) With {
            .AllowNew = False
        }
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function GetDataView(ByVal lDbConnection As MySqlConnection) As DataView

        ' Loads only when nothing is cached yet, and only then is the caller's connection used.
        ' Unlike _LoadFullDataset, no ver column is selected and a Fill error is not caught, so it
        ' reaches the caller and IsLoaded stays False.
        If IsLoaded = False Then
            Dim DataAdapter As New MySqlDataAdapter
            ' _INFORMAL holds 'Yes' or three spaces, _CSTATUS 'Incomplete' or ten spaces, and
            ' SCUTCODE joins trimmed SCUT and CODE, so SCUT 'A ' with CODE '123' gives 'A123'.
            Dim sqlCmnd As New MySqlCommand( _
                                "select ID, CODE, NAME, INFORMAL, CSTATUS, ISINACTIVE, " _
                                + "if(INFORMAL,'Yes','   ') as _INFORMAL, " _
                                + "if(CSTATUS='I','Incomplete',space(10)) as _CSTATUS, " _
                                + "SCUT, CONCAT(trim(SCUT),trim(CODE)) as SCUTCODE" _
                                + " from DIAGNOS " + CStr(IIf(LC_UB04, "", " WHERE VER = 1 ")), lDbConnection)
            DataAdapter.SelectCommand = sqlCmnd
            FullDataset = New DataSet

            DataAdapter.Fill(FullDataset)
            FullDataset.Tables(0).TableName = "DIAGNOS"
            IsLoaded = True
        End If
        GetDataView = New DataView(FullDataset.Tables(0)) With {
            .AllowNew = False
        }
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function GetDiagCodes(c As CodeType) As arDiagCodes
        Dim Dv As DataView
        Dim Row As DataRow
        Dim DiagCodes As New arDiagCodes
        ' ICD9 uses the same LC_UB04 rule as the cache, while every other CodeType value reads
        ' only VER = 10 rows; both are ordered by SCUTCODE, the order in which rows reach
        ' AddDiagCode.
        If c = CodeType.ICD9 Then
            Dv = Main.DM.GetData("select *, CONCAT(trim(SCUT),trim(CODE)) as SCUTCODE from DIAGNOS " + CStr(IIf(LC_UB04, "", " WHERE VER = 1 ")) + " order by SCUTCODE")
        Else
            Dv = Main.DM.GetData("select *, CONCAT(trim(SCUT),trim(CODE)) as SCUTCODE from DIAGNOS WHERE VER = 10 order by SCUTCODE")
        End If
        For Each Row In Dv.Table.Rows
            DiagCodes.AddDiagCode(Row)
        Next
        ' The fetched table is emptied and its view disposed once every row has been passed to
        ' AddDiagCode.
        Dv.Table.Clear()
        Dv.Dispose()
        Dv = Nothing
        ' *****************************************************************************
        Return DiagCodes
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function GetDiagCode(ByVal Id As Integer) As arDiagCodes.drDiagCode
        Dim Row As DataRow
        Dim DiagCode As arDiagCodes.drDiagCode
        Row = Main.DM.GetDataRow("select *,CONCAT(trim(SCUT),trim(CODE)) as SCUTCODE " & _
             "from DIAGNOS where ID=" & Id.ToString)
        ' An unknown Id yields a new, unfilled drDiagCode, never Nothing. Every column read below
        ' except VER must be non-null, since CStr, CBool and CInt fail on DBNull.
        DiagCode = New arDiagCodes.drDiagCode
        If Not Row Is Nothing Then
            DiagCode.Id = CInt(Row("ID"))
            DiagCode.Code = CStr(Row("CODE")).Trim
            DiagCode.Name = CStr(Row("NAME")).Trim
            DiagCode.Informal = CBool(Row("INFORMAL"))

            DiagCode.Cstatus = CStr(Row("CSTATUS")).Trim
            DiagCode.SCut = CStr(Row("SCUT")).Trim
            DiagCode.SCutCode = CStr(Row("SCUTCODE")).Trim
            DiagCode.IsInActive = CBool(Row("ISINACTIVE"))
            DiagCode.IsUserDiagnos = CBool(Row("ISUSERDIAG"))

            DiagCode.Ver = If(IsDBNull(Row("VER")), 0, CInt(Row("VER")))

            ' Only "I" sets Status, to "Incomplete"; "C" and any other value leave Status as the
            ' new drDiagCode holds it.
            Select Case DiagCode.Cstatus
                Case "I" : DiagCode.Status = "Incomplete"
                Case "C" :
            End Select
        End If
        GetDiagCode = DiagCode
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function DeleteDiagCode(ByVal IdDiagnos As Integer) As Boolean
        ' Id 0 returns False without a query; any other Id returns True whether or not a row
        ' existed, and the cached FullDataset is left as it is, unlike in DeleteRowById.
        If IdDiagnos = 0 Then Return False

        Main.DM.Execute("delete from DIAGNOS where ID=" & IdDiagnos.ToString)

        Return True
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function SaveDiagCode(ByVal DiagCode As arDiagCodes.drDiagCode) As Boolean
        Dim oSql As SQL
        ' Id 0 marks a new code: the value of Main.PK.GetNewId is stored on DiagCode before the
        ' insert, while a nonzero Id is updated in place. Neither path changes FullDataset, and
        ' both return True.
        If DiagCode.Id = 0 Then
            DiagCode.Id = Main.PK.GetNewId
            oSql = New SQL( _
                "insert into DIAGNOS (ID,CODE,NAME,INFORMAL," _
                & "CSTATUS,SCUT,ISINACTIVE,ISUSERDIAG,VER) " _
                & "values (@ID,@CODE,@NAME,@INFORMAL,@CSTATUS,@SCUT,@ISINACTIVE,@ISUSERDIAG,@VER)" _
                )
            oSql.AddInteger("@ID", DiagCode.Id)
            oSql.AddString("@CODE", DiagCode.Code)
            oSql.AddString("@NAME", DiagCode.Name)
            oSql.AddBoolean("@INFORMAL", DiagCode.Informal)
            oSql.AddString("@CSTATUS", DiagCode.Cstatus)
            oSql.AddString("@SCUT", DiagCode.SCut)
            oSql.AddBoolean("@ISINACTIVE", DiagCode.IsInActive)
            oSql.AddBoolean("@ISUSERDIAG", DiagCode.IsUserDiagnos)
            oSql.AddInteger("@VER", DiagCode.Ver)
            oSql.Execute()
        Else
            With DiagCode
                oSql = New SQL( _
                  "update DIAGNOS set " _
                    + "CODE=@CODE,NAME=@NAME,INFORMAL=@INFORMAL," _
                    + "CSTATUS=@CSTATUS,SCUT=@SCUT,ISINACTIVE=@ISINACTIVE,ISUSERDIAG=@ISUSERDIAG,VER=@VER where ID=@ID")
                oSql.AddString("@CODE", DiagCode.Code)
                oSql.AddString("@NAME", DiagCode.Name)
                oSql.AddBoolean("@INFORMAL", DiagCode.Informal)
                oSql.AddString("@CSTATUS", DiagCode.Cstatus)
                oSql.AddString("@SCUT", DiagCode.SCut)
                oSql.AddBoolean("@ISINACTIVE", DiagCode.IsInActive)
                oSql.AddBoolean("@ISUSERDIAG", DiagCode.IsUserDiagnos)
                oSql.AddInteger("@VER", DiagCode.Ver)
                oSql.AddInteger("@ID", DiagCode.Id)
                oSql.Execute()
            End With
        End If
        Return True
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function IsInActiveDiagnose(ByVal CurId As Integer) As Boolean
        Dim Row As DataRow

        ' Id 0 is answered here because GetRowById(0) would hand back a blank new row rather than
        ' Nothing.
        If CurId = 0 Then
            Return False
        End If
        ' For a nonzero Id the flag comes from a fresh database query, not from the cache,
        ' although GetRowById still loads the cache first.
        Row = GetRowById(CurId)
        If Row Is Nothing Then
            Return False
        End If
        Return CBool(Row("ISINACTIVE"))
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function GetIdByCode(ByVal sCode As String) As Integer

        Dim Row As DataRow
        If sCode = "" Then
            Return 0
        End If
        ' Quotes in sCode are escaped by MySqlHelper.EscapeString; ORDER BY ID ranks rows that
        ' share a code by ID before the first is taken. An empty code or no match both give 0.
        Row = Main.DM.GetFirstRow("DIAGNOS WHERE CODE='" + MySqlHelper.EscapeString(sCode) + "' ORDER BY ID")
        If Row Is Nothing Then
            Return 0
        End If
        Return CInt(Row("ID"))
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function GetCodeById(ByVal CurId As Integer) As String

        Dim Row As DataRow
        If CurId = 0 Then
            Return ""
        End If
        Row = GetRowById(CurId)
        If Row Is Nothing Then
            Return ""
        End If
        ' The stored value is returned untrimmed, unlike the trimmed Code that GetDiagCode builds;
        ' GetNameById does the same for NAME.
        Return CStr(Row("CODE"))
    End Function

    Public Function GetNameById(ByVal CurId As Integer) As String
        Dim Row As DataRow
        If CurId = 0 Then
            Return ""
        End If
        Row = GetRowById(CurId)
        If Row Is Nothing Then
            Return ""
        End If
        Return CStr(Row("NAME"))
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function GetComboDataSet() As DataSet
        ' Hands out the cached DataSet itself, so callers share, and can change, the rows that
        ' GetRowById, SaveRowById and FillFieldInTable rely on.
        If Not _IsLoadedFullDataset() Then
            Return Nothing
        End If
        Return FullDataset
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Private Function _IsLoadedFullDataset() As Boolean
        ' A failed load leaves IsLoaded False, so each later call retries the query; a successful
        ' load is not repeated.
        If Not IsLoaded Then
            If _LoadFullDataset() Then
                IsLoaded = True
            Else
                Return False
            End If
        End If
        Return True
    End Function

    Private Function _LoadFullDataset() As Boolean
        Dim DataAdapter As New MySqlDataAdapter
        ' Same columns as GetDataView(connection) plus ver, which ifnull turns from NULL into 0
        ' for every row this loader fetches.
        Dim SqlCmnd As New MySqlCommand( _
            "select ID, CODE, NAME, INFORMAL, " _
            + "CSTATUS, ISINACTIVE, " _
            + "if(INFORMAL,'Yes','   ') as _INFORMAL, " _
            + "if(CSTATUS='I','Incomplete', space(10)) as _CSTATUS, " _
            + "SCUT,CONCAT(trim(SCUT),trim(CODE)) as SCUTCODE, ifnull(ver,0) as ver" _
            + " from DIAGNOS" + CStr(IIf(LC_UB04, "", " WHERE VER = 1 ")), Main.DM.GetConnection)
        DataAdapter.SelectCommand = SqlCmnd
        FullDataset = New DataSet
        Try
            DataAdapter.Fill(FullDataset)
            FullDataset.Tables(0).TableName = "DIAGNOS"
            Return True
        Catch e As Exception
            ' Any query error is reported through Main.mse with the Er456 prefix and is not
            ' rethrown; FullDataset is reset to Nothing so a partly filled set is not kept.
            Main.mse("Er456:" & e.ToString)
            FullDataset = Nothing
        End Try
        Return False
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function DeleteRowById(ByVal nCurId As Integer) As Boolean
        Dim i As Integer
        Dim sqlCmnd As MySqlCommand

        ' The database delete runs whether or not the cache is loaded, and True is returned
        ' however many rows it removed.
        sqlCmnd = New MySqlCommand(
            "delete from DIAGNOS where ID=" & Trim(nCurId.ToString), Main.DM.GetConnection)
        sqlCmnd.ExecuteNonQuery()

        If FullDataset IsNot Nothing Then
            ' Scans the cached rows from last to first and stops at the first match, so at most
            ' one cached row is removed; an unloaded cache is not loaded here.
            For i = FullDataset.Tables(0).Rows.Count - 1 To 0 Step -1
                If CInt(FullDataset.Tables(0).Rows(i)("ID")) = nCurId Then
                    FullDataset.Tables(0).Rows.RemoveAt(i)
                    Exit For
                End If
            Next
        End If
        Return True
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function GetRowById(ByVal CurId As Integer) As DataRow

        Dim rw As DataRow

        If Not _IsLoadedFullDataset() Then
            Return Nothing
        End If
        If CurId = 0 Then
            ' Id 0 gives a row made from the cached table, so it has every cached column,
            ' including SCUTCODE and the display columns, but is not yet added; SaveRowById
            ' attaches it later.
            rw = FullDataset.Tables(0).NewRow()

            Main.DM.ClearFieldsInNewRow(rw, "DIAGNOS")
        Else
            ' A nonzero Id is read fresh with select * into a separate DataSet, so the row is not
            ' part of the cache and has none of the computed columns; no match returns Nothing.
            Dim sqlCmnd As New MySqlCommand(
                    "select * from DIAGNOS where ID=" + Trim(CurId.ToString), Main.DM.GetConnection)
            Dim DataAdapter As New MySqlDataAdapter

            DataAdapter.SelectCommand = sqlCmnd
            Dim Dataset As New DataSet


            DataAdapter.Fill(Dataset)

            If Dataset.Tables(0).Rows.Count = 0 Then
                Return Nothing
            End If
            rw = Dataset.Tables(0).Rows(0)
        End If
        Return rw
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Overridable Function SaveRowById(ByVal rw As DataRow,
                                            ByVal CurId As Integer) As Integer
        Dim Id As Integer
        Dim rwDatabase As DataRow
        Dim sqlCmd As MySqlCommand
        Dim j As Integer
        Dim sColName As String

        ' CurId 0 means insert: the new Id is written into rw("ID") before the insert command is
        ' built from the row.
        If CurId = 0 Then
            Id = Main.PK.GetNewId
            rw("ID") = Id
            sqlCmd = Main.DS.GetInsertCommand("DIAGNOS", rw, Id, Main.DM.GetConnection)
            sqlCmd.ExecuteNonQuery()
            If FullDataset IsNot Nothing Then
                ' A row from GetRowById(0) already belongs to the cached table and is attached
                ' with Rows.Add, which would throw for a row of another table; such rows are
                ' copied in with ImportRow.
                If FullDataset.Tables(0) Is rw.Table Then
                    FullDataset.Tables(0).Rows.Add(rw)
                Else
                    FullDataset.Tables(0).ImportRow(rw)
                End If
            End If
        Else
            Id = CurId

            sqlCmd = Main.DS.GetUpdateCommand("DIAGNOS", rw, CurId, Main.DM.GetConnection)
            sqlCmd.ExecuteNonQuery()
            ' Rows.Find needs a primary key on the cached table; this call also loads the cache if
            ' it is not loaded yet.
            SetPrimaryKey("ID")
            If FullDataset IsNot Nothing Then
                rwDatabase = FullDataset.Tables(0).Rows.Find(CurId)
                ' The database update has already run here; only the cached copy is missing, and 0
                ' is returned instead of the Id.
                If rwDatabase Is Nothing Then
                    Main.ShowError("Row can not be found, data failed to save!" + CStr(Chr(13)) + "Table: " + "DIAGNOS" + ", Id: " + CurId.ToString, "Saving Data")
                    Return 0
                End If
                ' Copies, by name, every cached column that rw also has; a row from GetRowById
                ' with a nonzero Id has no SCUTCODE, _INFORMAL or _CSTATUS, so those cached values
                ' stay as they were.
                For j = 0 To rwDatabase.Table.Columns.Count - 1
                    sColName = rwDatabase.Table.Columns(j).ColumnName
                    If rw.Table.Columns(sColName) IsNot Nothing Then
                        rwDatabase(j) = rw(sColName)
                    End If
                Next
            End If
        End If

        Return Id
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function SetPrimaryKey(ByVal ColumnName As String) As Boolean
        If Not _IsLoadedFullDataset() Then
            Return False
        End If
        Dim pk(1) As DataColumn

        pk(0) = FullDataset.Tables(0).Columns(ColumnName)

        FullDataset.Tables(0).PrimaryKey = pk
        Return True
    End Function

    ' *****************************************************************************
    ' *****************************************************************************
    Public Function FillFieldInTable(ByRef dvCur As DataView,
            ByVal ColForFill As String, ByVal FId As String, ByVal WhatColInsert As String) As Boolean
        Dim j As Integer
        Dim rw As DataRow
        Dim Id As Integer

        ' The cache is loaded and keyed on ID before any lookup; if either step fails, False is
        ' returned and dvCur is left untouched.
        If Not _IsLoadedFullDataset() Then Return False

        If Not Main.DM.SetPrimaryKey(FullDataset.Tables(0), "ID") Then
            Return False
        End If
        ' Walks every row of dvCur's table, including rows the view's filter hides. Id -1 writes
        ' "Default", while 0 or an Id missing from the cache writes "". Any other Id writes the
        ' trimmed WhatColInsert value, so FId 42 with WhatColInsert "CODE" writes cached row 42's
        ' CODE without its spaces.
        For j = 0 To dvCur.Table.Rows.Count - 1
            Id = CInt(dvCur.Table.Rows(j)(FId))
            If Id = -1 Then
                dvCur.Table.Rows(j)(ColForFill) = "Default"
            ElseIf Id = 0 Then
                dvCur.Table.Rows(j)(ColForFill) = ""
            Else
                rw = FullDataset.Tables(0).Rows.Find(Id)
                If rw Is Nothing Then
                    dvCur.Table.Rows(j)(ColForFill) = ""
                Else
                    dvCur.Table.Rows(j)(ColForFill) = Trim(rw(WhatColInsert).ToString)
                End If
            End If
        Next j
        Return True
    End Function

    Public Enum CodeType
        ICD9
        ICD10
    End Enum
End Class
