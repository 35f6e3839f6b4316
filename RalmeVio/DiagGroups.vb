' Reads and writes the DIAGGROUP table of the MySQL database and keeps one lazily loaded in-memory
' copy of it in FullDataset. IsLoaded gates that copy: the parameterless GetDataView,
' GetComboDataSet, GetRowById, SetPrimaryKey, ValueIsNotUnique and FillFieldInTable load it on
' first use through _IsLoadedFullDataset, and the connection overload of GetDataView can load it
' instead. DeleteRowById and SaveRowById change both the database and the cached table.
' GetDiagGroups, GetDiagGroup, DeleteDiagGroup and SaveDiagGroup work on the database only, so the
' cached copy does not see their changes.
Imports MySql.Data.MySqlClient

Public Class DiagGroups

    Public IsLoaded As Boolean = False
    Public IsBuffered As Boolean = True

    Private FullDataset As DataSet

    Public Sub New()
        IsLoaded = False
    End Sub

    'GET NEW ROW
    Public Function GetNewDiagGroup() As arDiagGroups.drDiagGroup
        Return New arDiagGroups.drDiagGroup
    End Function

    'GET DATAVIEW
    Public Function GetDataView() As DataView
        ' Each call builds a new view over the same cached table, so every view shows the same
        ' rows. AllowNew False stops bound controls from adding rows through the view.
        If _IsLoadedFullDataset() = False Then Return Nothing
        Dim dvCur As DataView = New DataView(FullDataset.Tables(0))
        dvCur.AllowNew = False
        Return dvCur
    End Function

    Public Function GetDataView(ByVal lDbConnection As MySqlConnection) As DataView

        ' Loads through the caller's connection only when nothing is cached yet. There is no Try
        ' here, so a failed Fill throws to the caller and IsLoaded stays False.
        If IsLoaded = False Then
            Dim adr As MySqlDataAdapter = New MySqlDataAdapter()
            Dim cmd As MySqlCommand
            cmd = New MySqlCommand("select ID, CODE, NAME, ISSELECTED, PRINTCOL from DIAGGROUP", lDbConnection)
            adr.SelectCommand = cmd
            FullDataset = New DataSet()
            adr.Fill(FullDataset)
            FullDataset.Tables(0).TableName = "DIAGGROUP"
            IsLoaded = True
        End If

        Dim dvCur As DataView = New DataView(FullDataset.Tables(0))
        dvCur.AllowNew = False
        Return dvCur

    End Function

    'GET DIAG_GROups
    Public Function GetDiagGroups(ByVal IsReLoad As Boolean) As arDiagGroups

        Dim Items As New arDiagGroups()

        Dim dv As DataView
        ' Always queries the database, ordered by CODE, and ignores FullDataset.
        dv = Main.DM.GetData("select * from DIAGGROUP order by CODE")

        For Each dr As DataRow In dv.Table.Rows
            Items.AddDiagGroup(dr)
        Next

        ' Rows are handed to AddDiagGroup before the temporary table is cleared and disposed.
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return Items
    End Function

    Public Function GetDiagGroups() As arDiagGroups
        Return GetDiagGroups(True)
    End Function

    'GET DIAG_GROUp
    Public Function GetDiagGroup(ByVal Id As Integer) As arDiagGroups.drDiagGroup

        Dim dr As DataRow
        dr = Main.DM.GetDataRow("select * from DIAGGROUP where ID=" & Id.ToString)

        Dim rw As New arDiagGroups.drDiagGroup()
        ' When no row matches, the caller still gets a new, unfilled drDiagGroup rather than
        ' Nothing.
        If Not dr Is Nothing Then
            rw.Id = dr("ID")
            rw.Code = dr("CODE").ToString.Trim
            rw.Name = dr("NAME").ToString.Trim
            rw.IsSelected = dr("ISSELECTED")
            rw.PrintCol = dr("PRINTCOL")
        End If
        Return rw

    End Function

    '<summary>
    ' This procedure removes DiagGroup from table rows
    '<summary>
    Public Function DeleteDiagGroup(ByVal DiagGroup As arDiagGroups.drDiagGroup) As Boolean
        ' An Id of 0 marks a record that was never saved, so no delete is sent. True is returned
        ' in both cases.
        If DiagGroup.Id <> 0 Then
            Main.DM.Execute("delete from DIAGGROUP where ID=" & DiagGroup.Id.ToString)
        End If
        Return True
    End Function

    '<summary>
    ' This procedure save DiagGroup in database
    '<summary>
    Public Function SaveDiagGroup(ByVal DiagGroup As arDiagGroups.drDiagGroup) As Boolean
        '-If id=0 then new record
        If DiagGroup.Id = 0 Then
            ' The new key is written onto the passed object before the insert, and the ID
            ' parameter uses it.
            DiagGroup.Id = Main.PK.GetNewId()
            Dim SQLNew As New SQL("insert into DIAGGROUP (ID,CODE,NAME,ISSELECTED,PRINTCOL) values (@ID,@CODE,@NAME,@ISSELECTED,@PRINTCOL)")
            SQLNew.AddInteger("@ID", DiagGroup.Id)
            SQLNew.AddString("@CODE", DiagGroup.Code)
            SQLNew.AddString("@NAME", DiagGroup.Name)
            SQLNew.AddBoolean("@ISSELECTED", DiagGroup.IsSelected)
            SQLNew.AddInteger("@PRINTCOL", DiagGroup.PrintCol)
            SQLNew.Execute()
        Else
            Dim SQLUpdate As New SQL("update DIAGGROUP set CODE=@CODE,NAME=@NAME, ISSELECTED=@ISSELECTED,PRINTCOL=@PRINTCOL where ID=@ID")
            SQLUpdate.AddString("@CODE", DiagGroup.Code)
            SQLUpdate.AddString("@NAME", DiagGroup.Name)
            SQLUpdate.AddBoolean("@ISSELECTED", DiagGroup.IsSelected)
            SQLUpdate.AddInteger("@PRINTCOL", DiagGroup.PrintCol)
            SQLUpdate.AddInteger("@ID", DiagGroup.Id)
            SQLUpdate.Execute()
        End If
        Return True
    End Function

    '<summary>
    ' GetCode DiagGroup
    '<summary>
    Public Function GetCodeById(ByVal CurId As Integer) As String

        ' Id 0 short-circuits to an empty string. Otherwise GetRowById queries the database, and
        ' it returns Nothing both for an unknown id and when the cache cannot load.
        If CurId = 0 Then Return ""
        Dim rw As DataRow = Me.GetRowById(CurId)
        If rw Is Nothing Then Return ""
        Return rw("CODE")

    End Function

    '<summary>
	' GetName DiagGroup
    '<summary>
    Public Function GetNameById(ByVal CurId As Integer) As String

        If CurId = 0 Then Return ""
        Dim rw As DataRow = Me.GetRowById(CurId)
        If rw Is Nothing Then Return ""
        Return rw("NAME")

    End Function

    'Возвращает связный набор данных для инициализации элементов управления
    Public Function GetComboDataSet() As DataSet
        ' Returns the cached DataSet itself, so any change a caller makes to it also appears in
        ' every view built over it.
        If Not _IsLoadedFullDataset() Then Return Nothing
        Return FullDataset
    End Function

    '<summary>
    ' Load full dataser if not loaded
    '<summary>
    Private Function _IsLoadedFullDataset() As Boolean

        ' A failed load leaves IsLoaded False, so the next call tries to load again.
        If Not IsLoaded Then
            If _LoadFullDataset() Then
                IsLoaded = True
            Else
                Return False
            End If
        End If
        Return True

    End Function

    '<summary>
    ' Loading full dataset
    '<summary>
    Private Function _LoadFullDataset() As Boolean

        Dim adr As MySqlDataAdapter = New MySqlDataAdapter()
        Dim cmd As MySqlCommand
        cmd = New MySqlCommand("select ID, CODE, NAME, ISSELECTED, PRINTCOL from DIAGGROUP", Main.DM.GetConnection)
        adr.SelectCommand = cmd
        FullDataset = New DataSet()
        Try
            adr.Fill(FullDataset)
            ' Fill names its first table "Table" by default. Renaming it lets callers reach it by
            ' the DIAGGROUP name.
            FullDataset.Tables(0).TableName = "DIAGGROUP"
            Return True
        Catch ex As Exception
            ' Load errors are reported through Main.mse and turned into False instead of being
            ' thrown.
            Main.mse("Er456:" & ex.ToString)
            Return False
        End Try

    End Function

    '<summary>
    ' This procedure removes a row from table by row id
    '<summary>
    Public Function DeleteRowById(ByVal nCurId As Integer) As Boolean

        Dim cmd As New MySqlCommand("delete from DIAGGROUP where ID=" & Trim(nCurId.ToString), Main.DM.GetConnection)
        cmd.ExecuteNonQuery()

        'delete row in FullDataset
        If Not FullDataset Is Nothing AndAlso FullDataset.Tables.Count > 0 Then
            ' Scans backward and stops at the first row whose ID matches.
            For i As Integer = FullDataset.Tables(0).Rows.Count - 1 To 0 Step -1
                If CInt(FullDataset.Tables(0).Rows(i).Item("ID")) = nCurId Then
                    FullDataset.Tables(0).Rows.RemoveAt(i)
                    Exit For
                End If
            Next
        End If

        Return True

    End Function

    '<summary>
    ' This procedure returns row by Id
    '<summary>
    Public Function GetRowById(ByVal CurId As Integer) As DataRow

        If Not _IsLoadedFullDataset() Then Return Nothing

        Dim rwc As DataRow
        If CurId = 0 Then
            ' For Id 0 this is a template row with the cached table's schema, cleared by
            ' ClearFieldsInNewRow and not yet added to the table. SaveRowById relies on that when
            ' it adds the row.
            rwc = FullDataset.Tables(0).NewRow()
            Main.DM.ClearFieldsInNewRow(rwc, "DIAGGROUP")
            Return rwc
        End If

        ' Existing rows are read fresh into a separate DataSet, so the returned row is not the
        ' cached one and edits to it reach the cache only through SaveRowById.
        Dim cm As New MySqlCommand("select * from DIAGGROUP where ID=" & Trim(CurId.ToString), Main.DM.GetConnection)
        Dim ad As New MySqlDataAdapter()
        ad.SelectCommand = cm
        Dim ds As New DataSet()
        ad.Fill(ds)

        If ds.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If
        Return ds.Tables(0).Rows(0)

    End Function

    '<summary>
    ' This procedure saves values from row into table row
    '<summary>
    Public Overridable Function SaveRowById(ByVal rw As DataRow, ByVal CurId As Integer) As Integer
        '-If id=0 then new record
        Dim rwf As DataRow, Id As Integer
        If CurId = 0 Then
            Id = Main.PK.GetNewId()
            ' The new key is stored in the row itself so the insert command and the cached copy
            ' both carry it.
            rw.Item("ID") = Id
            Dim cmd As MySqlCommand = Main.DS.GetInsertCommand("DIAGGROUP", rw, Id, Main.DM.GetConnection)
            cmd.ExecuteNonQuery()
            'add row to FullDataset 
            If Not FullDataset Is Nothing AndAlso FullDataset.Tables.Count > 0 Then
                ' A template from GetRowById(0) already belongs to the cached table but is
                ' detached, so it is added as is. A row from any other table has to be copied in
                ' with ImportRow.
                If FullDataset.Tables(0) Is rw.Table Then
                    FullDataset.Tables(0).Rows.Add(rw)
                Else
                    FullDataset.Tables(0).ImportRow(rw)
                End If
            End If
        Else
            Id = CurId
            Dim cmd As MySqlCommand = Main.DS.GetUpdateCommand("DIAGGROUP", rw, CurId, Main.DM.GetConnection)
            cmd.ExecuteNonQuery()
            ' Rows.Find needs a primary key on the cached table, so the key is set before
            ' searching.
            SetPrimaryKey("ID")
            'update row in FullDataset
            If Not FullDataset Is Nothing AndAlso FullDataset.Tables.Count > 0 Then
                rwf = FullDataset.Tables(0).Rows.Find(CurId)
                If rwf Is Nothing Then
                    ' When the row is missing from the cache, 0 is returned, yet the database
                    ' update above has already run.
                    Main.ShowError("Row not found and not saved!" & vbCr & "Table: DIAGGROUP, Id: " & CurId.ToString, "Saving Data")
                    Return 0
                End If
                ' Copies only the columns that both tables have, matched by name, so extra or
                ' missing columns in rw are skipped.
                For i As Integer = 0 To rwf.Table.Columns.Count - 1
                    Dim col As String = rwf.Table.Columns(i).ColumnName
                    If rw.Table.Columns(col) IsNot Nothing Then
                        rwf(i) = rw(col)
                    End If
                Next
            End If
        End If

        Return Id

    End Function

    Public Enum DataChangeType As Byte
        RowDeleted = 0
        RowAdded = 1
        RowChanged = 2
    End Enum

    Public Event DataChanged(ByVal type As DataChangeType, ByVal rowid As Integer)

    '<summary>
    ' This function set primary key in DIAGGROUP table for FullDataset
    '<summary>
    Public Function SetPrimaryKey(ByVal ColumnName As String) As Boolean

        ' Returns False when the cache cannot be loaded, which leaves the key unset.
        If Not _IsLoadedFullDataset() Then Return False
        Dim pks(1) As DataColumn
        pks(0) = FullDataset.Tables(0).Columns(ColumnName)
        FullDataset.Tables(0).PrimaryKey = pks
        Return True

    End Function

    '<summary>
    ' Проверяет на уникальность. Возвращает True, если значение не уникально
    '<summary>
    Public Function ValueIsNotUnique(ByVal FieldName As String, ByVal Value As String, ByVal CurId As Integer) As Boolean

        ' With no cache, every value is reported as unique.
        If Not _IsLoadedFullDataset() Then Return False
        Dim fres As Boolean = False
        Dim cnt As Integer = FullDataset.Tables(0).Rows.Count
        ' The comparison trims and upper-cases both sides. For example, " abc " matches a cached
        ' "ABC".
        Dim nstr As String = Trim(Value).ToUpper
        For i As Integer = 0 To cnt - 1
            If nstr = Trim(FullDataset.Tables(0).Rows(i).Item(FieldName).ToString).ToUpper Then
                If CurId = 0 Then
                    fres = True '-Значит еще нет такого и добавляем новый
                    Exit For
                Else
                    ' When editing, a match on the row's own ID is ignored. With CurId 5, "ABC" on
                    ' row 5 does not count, but "ABC" on row 7 returns True.
                    If CurId <> CInt(FullDataset.Tables(0).Rows(i).Item("ID")) Then
                        fres = True
                        Exit For
                    End If
                End If

            End If
        Next
        Return fres

    End Function

    Public Function FillFieldInTable(ByRef dvCur As DataView, ByVal ColForFill As String, ByVal FId As String, ByVal WhatColInsert As String) As Boolean

        If Not _IsLoadedFullDataset() Then Return False

        ' Rows.Find below needs ID as the cached table's primary key.
        If Not Main.DM.SetPrimaryKey(FullDataset.Tables(0), "ID") Then Return False

        Dim i As Integer, nId As Integer, rw As DataRow
        'Пишем в таблицу нужное
        For i = 0 To dvCur.Table.Rows.Count - 1
            nId = CInt(dvCur.Table.Rows(i).Item(FId))
            ' An id of -1 becomes "Default", and 0 or an id missing from the cache becomes an
            ' empty string. Any other id gets the trimmed WhatColInsert value of the matching
            ' cached row.
            If nId = -1 Then
                dvCur.Table.Rows(i).Item(ColForFill) = "Default"
            ElseIf nId = 0 Then
                dvCur.Table.Rows(i).Item(ColForFill) = ""
            Else
                rw = FullDataset.Tables(0).Rows.Find(nId)
                If rw Is Nothing Then
                    dvCur.Table.Rows(i).Item(ColForFill) = ""
                Else
                    dvCur.Table.Rows(i).Item(ColForFill) = Trim(rw.Item(WhatColInsert).ToString)
                End If
            End If

        Next

        Return True

    End Function

End Class
