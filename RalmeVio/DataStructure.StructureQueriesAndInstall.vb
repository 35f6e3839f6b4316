' Reads MySQL table layouts, compares them with a column catalogue built in memory, and creates
' missing tables from that catalogue. CurTable, _Add and _AddField fill TablesStructure and the
' per-table TableInfo objects. _GetNewTableStructure filters that catalogue for one table, and
' _BuildCreateTableSQL turns the result into a CREATE statement. GetDataBaseTables caches the
' server's table list in dtDbTables, which CheckIfTableExists and IsNewDatabase read, so the list
' must be loaded first. QuickInstall creates every catalogued table, reloads the list, then
' indexes and seeds each table; CheckOneTable instead reads the live columns with
' GetTableStructure, compares them with _CompareStructures and writes the outcome into
' dsTablesList.
Imports System.Text
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports ClosedXML.Excel

Partial Public Class DataStructure
#Region "Declarations"

#End Region

#Region "Code"

    ''' <summary>
    ''' Returns True when SCHEDULESLOTTYPES exists, creating it first if needed. The first check
    ''' reloads the cached table list, so a table made elsewhere is seen. After a successful CREATE
    ''' the list is reloaded again, so the final check reflects the server rather than the earlier
    ''' cache.
    ''' </summary>
    Private Function EnsureScheduleSlotTypesTable() As Boolean
        If Me.CheckIfTableExists("SCHEDULESLOTTYPES", True) Then
            Return True
        End If
        ' IF NOT EXISTS keeps this harmless if the table appeared between the check and the
        ' create; a failed Execute returns False without touching the cached list.
        If Not Main.DM.Execute("CREATE TABLE IF NOT EXISTS SCHEDULESLOTTYPES (ID INT NOT NULL,NAME VARCHAR(50) NULL,COLORARGB INT NULL,ISACTIVE TINYINT NULL,SORTORDER INT NULL,INDEX (ID)) ENGINE=MyISAM DEFAULT CHARSET=latin1") Then
            Return False
        End If
        GetDataBaseTables()
        Return Me.CheckIfTableExists("SCHEDULESLOTTYPES", True)
    End Function
    ''' <summary>
    ''' Appends a code/name row to the first table of dsCurrentTable by column position, so that
    ''' table must hold the code in column 0 and the name in column 1.
    ''' </summary>
    Private Sub _dda(Code As String, Name As String)
        Dim lnewrow As DataRow
        lnewrow = dsCurrentTable.Tables(0).NewRow
        lnewrow(0) = Code
        lnewrow(1) = Name
        dsCurrentTable.Tables(0).Rows.Add(lnewrow)
    End Sub
    ''' <summary>
    ''' Works like the two-argument form and also fills column 2 with the sort value, so the table
    ''' needs at least three columns.
    ''' </summary>
    Private Sub _dda(Code As String, Name As String, Srt As String)
        Dim lnewrow As DataRow
        lnewrow = dsCurrentTable.Tables(0).NewRow
        lnewrow(0) = Code
        lnewrow(1) = Name
        lnewrow(2) = Srt
        dsCurrentTable.Tables(0).Rows.Add(lnewrow)
    End Sub

    ''' <summary>
    ''' Appends one report layout row to the first table of dsDefaultData by column name. NAME is
    ''' always set to an empty string, and the table must have every column named here or the
    ''' assignment raises.
    ''' </summary>
    Private Sub _ddarep(dsDefaultData As DataSet, ReportCode As String, IdField As String, lcType As String, lnX As Integer, lnY As Integer, lcText As String)
        Dim lnewrow As DataRow
        lnewrow = dsDefaultData.Tables(0).NewRow
        lnewrow("CODE") = ReportCode
        lnewrow("IDFIELD") = IdField
        lnewrow("TYPE") = lcType
        lnewrow("X") = lnX
        lnewrow("Y") = lnY
        lnewrow("TEXT") = lcText
        lnewrow("NAME") = ""
        dsDefaultData.Tables(0).Rows.Add(lnewrow)
    End Sub

    ''' <summary>
    ''' Replaces dtDbTables with the SHOW TABLES result, one row per table with the name in column
    ''' 0. The adapter opens and closes the connection itself during Fill. If Fill throws,
    ''' dtDbTables is left as the new empty table and False is returned.
    ''' </summary>
    Public Function GetDataBaseTables() As Boolean
        Try
            Dim mycon As New MySqlConnection("server=" & Main.DbServer & ";user id=" & Main.DbUserId & ";password=" & Main.DbPassWord & ";database=" & Main.DbName & ";pooling=" & Main.DbPooling & ";port=" & Main.DbPort & ";Connection Timeout=20;default command timeout=240;")
            Dim myCom As New MySqlCommand("SHOW TABLES", mycon)
            Dim mydbAdapt As New MySqlDataAdapter(myCom)

            dtDbTables = New DataTable
            mydbAdapt.Fill(dtDbTables)
        Catch ex As Exception
            Return False
        End Try

        If IsNothing(dtDbTables) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Looks the name up in the cached dtDbTables, ignoring case and surrounding spaces, so
    ''' "ScheduleSlotTypes " matches a row "scheduleslottypes". Without ReloadDbTables the answer is
    ''' only as fresh as the last GetDataBaseTables call, and that call must have run at least once
    ''' because dtDbTables is read directly. Returns False when no row matches.
    ''' </summary>
    Public Function CheckIfTableExists(table As String, Optional ReloadDbTables As Boolean = False) As Boolean
        Dim actable As String
        Dim fname As String
        Dim aRow As DataRow

        CheckIfTableExists = False

        actable = table.ToString

        If ReloadDbTables Then
            GetDataBaseTables()
        End If

        For Each aRow In dtDbTables.Rows
            fname = aRow(0).ToString
            If fname.ToUpper.Trim = actable.ToUpper.Trim Then
                CheckIfTableExists = True
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' True only when a table list has been loaded and holds no tables. An unloaded list (Nothing)
    ''' gives False, so GetDataBaseTables has to run first.
    ''' </summary>
    Public Function IsNewDatabase() As Boolean
        If dtDbTables IsNot Nothing AndAlso dtDbTables.Rows.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Installs every catalogued table in passes that stop at the first failure and log the failing
    ''' step: create all tables, reload the table list, create indexes for each table, then check
    ''' default data for each. Because every table is created before indexing and seeding begin,
    ''' those later steps run with all tables in place.
    ''' </summary>
    Public Function QuickInstall() As Boolean
        Dim TableNames As List(Of String)
        Dim LastTable As String
        Dim TableName As String
        Dim CreateSQL As String
        Dim indexOneTableSuccess As Boolean

        Try
            TableNames = New System.Collections.Generic.List(Of String)
            LastTable = ""
            ' Distinct names are taken by comparing each row with the previous one. This relies on
            ' TablesStructure holding each table's rows together, which CurTable followed by its
            ' _Add calls produces. Rows ordered A, A, B, A would yield A, B, A and process A
            ' twice.
            For Each r As DataRow In TablesStructure.Tables(0).Rows
                TableName = r("TABLENAME").ToString.Trim.ToUpper
                If TableName <> LastTable Then
                    TableNames.Add(TableName)
                    LastTable = TableName
                End If
            Next
            For Each strTableName As String In TableNames
                ' A table with no catalogued fields gets an empty string here; the check below
                ' then skips it rather than failing.
                CreateSQL = _BuildCreateTableSQL(strTableName)
                ' The claim response tables are created by their own statements, as _CreateEmptyTable
                ' does: their rows are inserted without an ID and take the AUTO_INCREMENT one.
                If strTableName = "CLAIMRESPONSEIMPORTS" OrElse strTableName = "CLAIMRESPONSEEVENTS" Then
                    CreateSQL = ""
                    If Not EnsureClaimResponseTables() Then Return False
                End If
                If CreateSQL <> "" Then
                    If Not Main.DM.Execute(CreateSQL) Then
                        ReindexLog("QUICKINSTALL-FAILED step=create-table table=" & strTableName & " sql=" & CreateSQL)
                        Return False
                    End If
                End If
            Next
            ' The list is reloaded after creation. If it cannot be read, the install stops before
            ' any index is made.
            If Not GetDataBaseTables() Then
                ReindexLog("QUICKINSTALL-FAILED step=reload-table-list")
                Return False
            End If

            For Each strTableName As String In TableNames
                indexOneTableSuccess = CreateIndexForTable(strTableName)
                If Not indexOneTableSuccess Then
                    ReindexLog("QUICKINSTALL-FAILED step=create-index table=" & strTableName)
                    Return False
                End If
            Next
            For Each strTableName As String In TableNames
                ' A False result from the default-data check stops the install, and the failing
                ' table is named in the log.
                If Not _CheckDefDataOneTable(strTableName, Nothing) Then
                    ReindexLog("QUICKINSTALL-FAILED step=default-data table=" & strTableName)
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            ReindexLog("QUICKINSTALL-EXCEPTION " & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks one table for the table list and writes its status into the matching dsTablesList
    ''' row. The table must be listed in dsTablesList; otherwise rowNo stays -1 and the row access
    ''' raises. Existence is judged from the cached table list without reloading it.
    ''' </summary>
    Public Function CheckOneTable(table As String) As Boolean
        Dim actable As String
        Dim fname As String
        Dim aRow As DataRow
        Dim i As Integer
        Dim rowNo As Integer = -1

        actable = table.ToString.Trim.ToUpper
        For i = 0 To dsTablesList.Tables(0).Rows.Count - 1
            If CType(dsTablesList.Tables(0).Rows(i)("TABLENAME"), String).Trim.ToUpper = actable Then
                rowNo = i
                Exit For
            End If
        Next
        ' The row is marked as being checked before the schema is read, so ST_CHECKING stays in
        ' place if the schema read fails and False is returned below.
        dsTablesList.Tables(0).Rows(rowNo)("STATUS") = ST_CHECKING

        ' A missing table is reported as ST_NEWFILE with every expected column logged as new, and
        ' it counts as a successful check.
        If Main.DS.CheckIfTableExists(actable, False) = False Then
            dsTablesList.Tables(0).Rows(rowNo)("STATUS") = ST_NEWFILE
            Dim [structure] As System.Data.DataSet = _GetNewTableStructure(actable)
            ReindexLog("CHECK table=" & actable & " status=" & ST_NEWFILE & " compareConnection=" & GetReindexConnectionInfo() & " actualColumns=0 expectedColumns=" & GetStructureColumnCount([structure]) & " reason=missing table missing=" & GetStructureColumnsByStatus([structure], SC_NEW))
            Return True
        End If

        Dim dsCurTable As DataSet
        dsCurTable = GetTableStructure(actable)
        If dsCurTable Is Nothing Then
            Return False
        End If

        Dim dsNewtbl As DataSet
        Dim ST As String
        dsNewtbl = _GetNewTableStructure(actable)
        ST = _CompareStructures(dsCurTable, dsNewtbl)
        ReindexLog("CHECK table=" & actable & " status=" & ST & " compareConnection=" & GetReindexConnectionInfo() & " actualColumns=" & GetStructureColumnCount(dsCurTable) & " expectedColumns=" & GetStructureColumnCount(dsNewtbl) & " " & GetStructureDiagnostic(dsNewtbl))

        ' A table that exists but returns no columns is shown as ST_FILELOCKED. Otherwise it would
        ' take the comparison result, which in that case marks every expected field as new.
        If dsCurTable.Tables(0).Rows.Count = 0 Then
            dsTablesList.Tables(0).Rows(rowNo)("STATUS") = ST_FILELOCKED
        Else
            dsTablesList.Tables(0).Rows(rowNo)("STATUS") = ST
        End If

        Return True
    End Function

    ''' <summary>
    ''' Compares the live columns (dsCurTable) with the expected ones (dsNewTable) by upper-cased,
    ''' trimmed name and returns ST_OK or ST_OLDSTRU. It rewrites STATUS on both datasets and
    ''' appends rows to dsNewTable. Afterwards dsNewTable lists every expected field plus every live
    ''' field the catalogue lacks, each with its own status.
    ''' </summary>
    Public Function _CompareStructures(dsCurTable As DataSet, dsNewTable As DataSet) As String
        '****************************************
        'will return the status of the comparison

        Dim CurFldName As String
        Dim NewFldName As String
        Dim CurFldType As String
        Dim NewFldType As String
        Dim CurFldLen As Integer
        Dim NewFldLen As Integer
        Dim CurFldDec As Integer
        Dim NewFldDec As Integer
        Dim cntr1, cntr2 As Integer
        ' The result starts as ST_OK and can only change to ST_OLDSTRU, so one mismatch anywhere
        ' decides it.
        Dim sError As String = ST_OK
        Dim aRow As DataRow

        'Set the Old and New text against both structures
        For cntr1 = 0 To dsCurTable.Tables(0).Rows.Count - 1
            ' Every row starts out unmatched: SC_OLD for live columns and SC_NEW for expected
            ' ones. The matching pass overwrites these, so any status left over marks a field
            ' present on one side only.
            dsCurTable.Tables(0).Rows(cntr1)("STATUS") = SC_OLD
        Next

        For cntr1 = 0 To dsNewTable.Tables(0).Rows.Count - 1
            dsNewTable.Tables(0).Rows(cntr1)("STATUS") = SC_NEW
        Next

        'Go through the old field list and 
        'compare with the new field data
        For cntr1 = 0 To dsCurTable.Tables(0).Rows.Count - 1
            CurFldName = Microsoft.VisualBasic.Trim(dsCurTable.Tables(0).Rows(cntr1)("FIELDNAME").ToString.ToUpper)
            CurFldType = Microsoft.VisualBasic.Trim(dsCurTable.Tables(0).Rows(cntr1)("FIELDTYPE").ToString.ToUpper)
            CurFldLen = CInt(dsCurTable.Tables(0).Rows(cntr1)("FIELDLEN"))
            CurFldDec = CInt(dsCurTable.Tables(0).Rows(cntr1)("FIELDDEC"))

            'loop through the new table structure and compare current record data
            For cntr2 = 0 To dsNewTable.Tables(0).Rows.Count - 1
                NewFldName = Microsoft.VisualBasic.Trim(dsNewTable.Tables(0).Rows(cntr2)("FIELDNAME").ToString.ToUpper)
                NewFldType = Microsoft.VisualBasic.Trim(dsNewTable.Tables(0).Rows(cntr2)("FIELDTYPE").ToString.ToUpper)
                NewFldLen = CInt(dsNewTable.Tables(0).Rows(cntr2)("FIELDLEN"))
                NewFldDec = CInt(dsNewTable.Tables(0).Rows(cntr2)("FIELDDEC"))

                'If the field names are the same proceed with checking the 
                'rest of the data
                If CurFldName = NewFldName Then
                    ' Only the first expected field with the same name is compared. Equal type,
                    ' length and decimals give SC_OK on both rows. Same type with a different size
                    ' gives SC_BADLEN, and a different type gives SC_BADTYPE; either one sets the
                    ' result to ST_OLDSTRU. Example: a live VARCHAR 30 against an expected VARCHAR
                    ' 50 gives SC_BADLEN.
                    If CurFldType = NewFldType Then
                        If CurFldLen = NewFldLen And CurFldDec = NewFldDec Then
                            dsCurTable.Tables(0).Rows(cntr1)("STATUS") = SC_OK
                            dsNewTable.Tables(0).Rows(cntr2)("STATUS") = SC_OK
                        Else
                            dsCurTable.Tables(0).Rows(cntr1)("STATUS") = SC_BADLEN
                            dsNewTable.Tables(0).Rows(cntr2)("STATUS") = SC_BADLEN
                            sError = ST_OLDSTRU
                        End If
                    Else
                        dsCurTable.Tables(0).Rows(cntr1)("STATUS") = SC_BADTYPE
                        dsNewTable.Tables(0).Rows(cntr2)("STATUS") = SC_BADTYPE
                        sError = ST_OLDSTRU
                    End If
                    Exit For
                End If
            Next
        Next

        'Add the fields in the current data structure which
        'do not match with new data structure.
        For cntr1 = 0 To dsCurTable.Tables(0).Rows.Count - 1
            ' A live column still marked SC_OLD matched no expected field by name. It is copied
            ' into dsNewTable as SC_OLD so the caller sees it, and the result becomes ST_OLDSTRU.
            ' These appended rows keep SC_OLD, so the next loop does not take them for new fields.
            If Microsoft.VisualBasic.Trim(dsCurTable.Tables(0).Rows(cntr1)("STATUS").ToString) = SC_OLD Then
                CurFldName = Microsoft.VisualBasic.Trim(dsCurTable.Tables(0).Rows(cntr1)("FIELDNAME").ToString.ToUpper)
                CurFldType = Microsoft.VisualBasic.Trim(dsCurTable.Tables(0).Rows(cntr1)("FIELDTYPE").ToString.ToUpper)
                CurFldLen = CInt(dsCurTable.Tables(0).Rows(cntr1)("FIELDLEN"))
                CurFldDec = CInt(dsCurTable.Tables(0).Rows(cntr1)("FIELDDEC"))

                aRow = dsNewTable.Tables(0).NewRow
                aRow("FIELDNAME") = CurFldName
                aRow("FIELDTYPE") = CurFldType
                aRow("FIELDLEN") = CurFldLen
                aRow("FIELDDEC") = CurFldDec
                aRow("STATUS") = SC_OLD
                dsNewTable.Tables(0).Rows.Add(aRow)
                sError = ST_OLDSTRU
            End If
        Next

        '****
        'see if the new table has new fields which have to be written to the DB
        '****
        For cntr1 = 0 To dsNewTable.Tables(0).Rows.Count - 1
            ' Any expected field still SC_NEW is missing from the live table, which also makes the
            ' result ST_OLDSTRU; one such field is enough, hence the early exit.
            If Microsoft.VisualBasic.Trim(dsNewTable.Tables(0).Rows(cntr1)("STATUS").ToString) = SC_NEW Then
                sError = ST_OLDSTRU
                Exit For
            End If
        Next

        Return sError
    End Function


    'structures
    Public Function GetMySQLTableType(FldType As String) As String

        ' Maps a one-letter catalogue type to the MySQL type name used both in CREATE statements
        ' and in comparisons with GetTableStructure. The match is case-sensitive, and any other
        ' letter, including lower-case ones, falls back to CHAR.
        Select Case FldType
            Case "I"
                Return "INT"
            Case "C"
                Return "CHAR"
            Case "V"
                Return "VARCHAR"
            Case "D"
                Return "DATE"
            Case "N"
                Return "DECIMAL"
            Case "L"
                Return "TINYINT"
            Case "T"
                Return "TEXT"
            Case Else
                Return "CHAR"
        End Select

    End Function

    ''' <summary>
    ''' Naming a table starts its column list: the _Add and _AddField calls that follow register
    ''' their columns under it.
    ''' </summary>
    Private Property CurTable As String
        Get
            Return _CurTable
        End Get
        Set(value As String)
            ' Setting the name creates a fresh TableInfo and stores it in oTables under that name.
            ' Each table's _Add calls must therefore follow its own CurTable assignment, since
            ' both the catalogue row and the TableInfo take the table from here.
            _CurTable = value
            _oCurTable = New TableInfo(value)
            oTables(value) = _oCurTable
        End Set
    End Property

    ''' <summary>
    ''' One column in the fixed layout: name in the first 21 characters, then type letter, length
    ''' and decimals.
    ''' </summary>
    Private Sub _Add(ByVal FieldDef As String)
        ' Everything from position 21 on is split on spaces into type letter, length and decimals.
        ' So "CUSTNAME" padded to 21 characters and followed by "V 50 0" registers CUSTNAME as
        ' VARCHAR, length 50, decimals 0. A definition shorter than 21 characters, or with fewer
        ' than three tokens after the name, raises, and CChar keeps only the first character of
        ' the type token.
        Dim parts() As String = FieldDef.Substring(21).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        _AddField(FieldDef.Substring(0, 21).Trim, CChar(parts(0)), CInt(parts(1)), CInt(parts(2)))
    End Sub

    ''' <summary>
    ''' Records the field twice. TablesStructure gets the MySQL type name and is what
    ''' _GetNewTableStructure and QuickInstall read; the current TableInfo gets the raw type letter.
    ''' Both use the table set last through CurTable.
    ''' </summary>
    Private Sub _AddField(ByVal FieldName As String, ByVal FieldType As Char, ByVal FieldLen As Integer, ByVal FieldDec As Integer)
        Dim aRow As DataRow = TablesStructure.Tables(0).NewRow
        aRow("TABLENAME") = _CurTable
        aRow("FIELDNAME") = FieldName
        aRow("FIELDTYPE") = GetMySQLTableType(FieldType)
        aRow("FIELDLEN") = FieldLen
        aRow("FIELDDEC") = FieldDec
        TablesStructure.Tables(0).Rows.Add(aRow)
        _oCurTable.AddField(New FieldInfo(FieldName, FieldType, FieldLen, FieldDec))
    End Sub
    ''' <summary>
    ''' Copies one table's catalogue rows into a dataset shaped like GetTableStructure's, so the two
    ''' can be compared. The argument is matched against upper-cased TABLENAME and is not itself
    ''' trimmed or upper-cased, so callers must pass it in upper case. An unknown table gives an
    ''' empty table, not Nothing, and STATUS is left for _CompareStructures to fill.
    ''' </summary>
    Public Function _GetNewTableStructure(TableName As String) As DataSet
        Dim dsNew As DataSet
        Dim i As Integer

        dsNew = New DataSet
        dsNew.Tables.Add()
        dsNew.Tables(0).TableName = "NEWTABLETRUCTURE"

        dsNew.Tables(0).Columns.Add(New DataColumn("FIELDNAME", System.Type.GetType("System.String")))
        dsNew.Tables(0).Columns.Add(New DataColumn("FIELDTYPE", System.Type.GetType("System.String")))
        dsNew.Tables(0).Columns.Add(New DataColumn("FIELDLEN", System.Type.GetType("System.Decimal")))
        dsNew.Tables(0).Columns.Add(New DataColumn("FIELDDEC", System.Type.GetType("System.Decimal")))
        dsNew.Tables(0).Columns.Add(New DataColumn("STATUS", System.Type.GetType("System.String")))

        For i = 0 To TablesStructure.Tables(0).Rows.Count - 1
            If TablesStructure.Tables(0).Rows(i)("TABLENAME").ToString.ToUpper = TableName Then
                Dim aRow As DataRow
                aRow = dsNew.Tables(0).NewRow
                aRow("FIELDNAME") = Microsoft.VisualBasic.Trim(TablesStructure.Tables(0).Rows(i)("FIELDNAME").ToString)
                aRow("FIELDTYPE") = Microsoft.VisualBasic.Trim(TablesStructure.Tables(0).Rows(i)("FIELDTYPE").ToString)
                aRow("FIELDLEN") = TablesStructure.Tables(0).Rows(i)("FIELDLEN")
                aRow("FIELDDEC") = TablesStructure.Tables(0).Rows(i)("FIELDDEC")
                dsNew.Tables(0).Rows.Add(aRow)
            End If
        Next

        Return dsNew
    End Function

    ''' <summary>
    ''' Builds a CREATE TABLE IF NOT EXISTS statement with backtick-quoted names and every column
    ''' nullable, so an existing table is left as it is. For table T with ID INT 4 0, NAME VARCHAR
    ''' 50 0 and AMOUNT DECIMAL 12 2 it yields CREATE TABLE IF NOT EXISTS `T` (`ID` INT NULL, `NAME`
    ''' VARCHAR(50) NULL, `AMOUNT` DECIMAL(12,2) NULL) ENGINE=MyISAM DEFAULT CHARSET=latin1. Returns
    ''' an empty string when the table has no catalogued fields.
    ''' </summary>
    Private Function _BuildCreateTableSQL(tableName As String) As String
        Dim structureDs As DataSet = _GetNewTableStructure(tableName)
        If structureDs Is Nothing OrElse structureDs.Tables(0).Rows.Count = 0 Then
            Return ""
        End If

        Dim qSQL As New StringBuilder
        qSQL.Append("CREATE TABLE IF NOT EXISTS `")
        qSQL.Append(tableName)
        qSQL.Append("` (")

        Dim firstField As Boolean = True
        For Each r As DataRow In structureDs.Tables(0).Rows
            If Not firstField Then qSQL.Append(", ")
            firstField = False

            Dim fname As String = r("FIELDNAME").ToString.Trim
            Dim ftype As String = r("FIELDTYPE").ToString.Trim
            Dim flen As Integer = CType(r("FIELDLEN"), Double)
            Dim fdec As Integer = CType(r("FIELDDEC"), Double)

            qSQL.Append("`")
            qSQL.Append(fname)
            qSQL.Append("` ")
            qSQL.Append(ftype)

            ' INT, TINYINT, TEXT and DATE are written without a size. DECIMAL gets
            ' (length,decimals) and the other types get (length), but only when the length is
            ' above zero.
            If ftype <> "INT" AndAlso ftype <> "TINYINT" AndAlso ftype <> "TEXT" AndAlso ftype <> "DATE" Then
                If ftype = "DECIMAL" Then
                    If flen > 0 Then
                        qSQL.Append("(")
                        qSQL.Append(flen)
                        qSQL.Append(",")
                        qSQL.Append(fdec)
                        qSQL.Append(")")
                    End If
                Else
                    If flen > 0 Then
                        qSQL.Append("(")
                        qSQL.Append(flen)
                        qSQL.Append(")")
                    End If
                End If
            End If
            qSQL.Append(" NULL")
        Next

        qSQL.Append(") ENGINE=MyISAM DEFAULT CHARSET=latin1")

        structureDs.Dispose()

        Return qSQL.ToString
    End Function

    ''' <summary>
    ''' Returns the table's column names in alphabetical order, each preceded by the trimmed prefix
    ''' and joined with ", ". With prefix "t." and columns NAME and ID the result is "t.ID, t.NAME".
    ''' Schema and table names are compared upper-cased and are escaped before going into the query.
    ''' A Nothing result from GetData, or a table with no columns, gives an empty string.
    ''' </summary>
    Public Function GetTableColumnsCommaSeparated(table As String, prefix As String) As String
        Dim sQry As String
        Dim sData As String
        Dim dVa As DataView
        Dim i As Integer

        sData = ""
        sQry = "SELECT COLUMN_NAME " & _
                " FROM INFORMATION_SCHEMA.COLUMNS " & _
                " WHERE upper(TABLE_SCHEMA) = '" & MySqlHelper.EscapeString(Main.DbName.ToUpper) & "' " & _
                " AND upper(TABLE_NAME) ='" & MySqlHelper.EscapeString(table.Trim.ToUpper) & "' " & _
                " ORDER BY COLUMN_NAME"
        dVa = Main.DM.GetData(sQry)

        If dVa Is Nothing Then
            Return ""
        End If

        For i = 0 To dVa.Count - 1
            sData = sData & prefix.Trim & dVa(i)("COLUMN_NAME").ToString.Trim & ", "
        Next
        ' Trimming drops the trailing space, so cutting two characters from the untrimmed length
        ' removes exactly the final comma: "t.ID, t.NAME, " becomes "t.ID, t.NAME".
        If sData.Trim.EndsWith(",") Then sData = sData.Trim.Substring(0, sData.Length - 2)

        Return sData
    End Function

    ''' <summary>
    ''' Reads the live columns with SHOW COLUMNS and normalises each into FIELDNAME, FIELDTYPE,
    ''' FIELDLEN and FIELDDEC, so that _CompareStructures can match them against the catalogue. When
    ''' the read throws, it logs the error and returns Nothing. A table with no columns yields an
    ''' empty dataset.
    ''' </summary>
    Public Function GetTableStructure(TableName As String) As DataSet
        Dim dsColumns As DataSet
        dsColumns = New DataSet
        dsColumns.Tables.Add()
        dsColumns.Tables(0).TableName = "TABLESTRUCTURE"

        dsColumns.Tables(0).Columns.Add(New DataColumn("FIELDNAME", System.Type.GetType("System.String")))
        dsColumns.Tables(0).Columns.Add(New DataColumn("FIELDTYPE", System.Type.GetType("System.String")))
        dsColumns.Tables(0).Columns.Add(New DataColumn("FIELDLEN", System.Type.GetType("System.Decimal")))
        dsColumns.Tables(0).Columns.Add(New DataColumn("FIELDDEC", System.Type.GetType("System.Decimal")))
        dsColumns.Tables(0).Columns.Add(New DataColumn("STATUS", System.Type.GetType("System.String")))

        Dim dt As System.Data.DataTable
        Dim myConn As New MySqlConnection("server=" & Main.DbServer & ";user id=" & Main.DbUserId & ";password=" & Main.DbPassWord & ";database=" & Main.DbName & ";pooling=" & Main.DbPooling & ";port=" & Main.DbPort & ";Connection Timeout=20;default command timeout=240;")
        ' Doubling backticks keeps a name that contains one inside its quoting.
        Dim sql As String = "SHOW COLUMNS FROM `" & Main.DbName.Replace("`", "``") & "`.`" & TableName.Replace("`", "``") & "`"
        Dim i As Integer
        Dim rawColumnsCount As Integer
        Dim cRow As DataRow
        Dim atype As String

        Try
            myConn.Open()
            Dim dbAdapt As New MySqlDataAdapter(sql, myConn)
            dt = New DataTable
            dbAdapt.Fill(dt)
        Catch ex As Exception
            ReindexLog("SCHEMA-READ-EXCEPTION table=" & TableName & " connection=" & GetReindexConnectionInfo() & " sql=" & sql & " exception=" & ex.ToString)
            Return Nothing
        Finally
            Try
                myConn.Close()
            Catch
            End Try
        End Try

        If dt Is Nothing Then
            Return Nothing
        End If

        rawColumnsCount = dt.Rows.Count
        ReindexLog("SCHEMA-READ table=" & TableName & " database=" & Main.DbName & " rawColumns=" & rawColumnsCount.ToString & " sql=" & sql)

        For i = 0 To rawColumnsCount - 1
            cRow = dsColumns.Tables(0).NewRow
            cRow("FIELDNAME") = Microsoft.VisualBasic.Trim(dt.Rows(i)("Field").ToString.ToUpper)

            Dim fieldType As String = dt.Rows(i)("Type").ToString.ToUpper
            ' The base type is the text before the first "(", and the size is the text between the
            ' first "(" and the first ")". So "VARCHAR(50)" gives VARCHAR and 50, "DECIMAL(12,2)"
            ' gives DECIMAL, 12 and 2, and "INT(10) UNSIGNED" gives INT and 10. Val turns a
            ' non-numeric size into 0.
            Dim parenPos As Integer = fieldType.IndexOf("("c)
            Dim closeParenPos As Integer = fieldType.IndexOf(")"c)

            If parenPos >= 0 Then
                atype = fieldType.Substring(0, parenPos).Trim
            Else
                atype = fieldType.Trim
            End If

            Select Case atype
                Case "CHAR"
                    cRow("FIELDTYPE") = "CHAR"
                    If parenPos >= 0 AndAlso closeParenPos > parenPos Then
                        cRow("FIELDLEN") = CInt(Val(fieldType.Substring(parenPos + 1, closeParenPos - parenPos - 1)))
                    Else
                        cRow("FIELDLEN") = 0
                    End If
                    cRow("FIELDDEC") = 0
                Case "VARCHAR"
                    cRow("FIELDTYPE") = "VARCHAR"
                    If parenPos >= 0 AndAlso closeParenPos > parenPos Then
                        cRow("FIELDLEN") = CInt(Val(fieldType.Substring(parenPos + 1, closeParenPos - parenPos - 1)))
                    Else
                        cRow("FIELDLEN") = 0
                    End If
                    cRow("FIELDDEC") = 0
                ' DATETIME is folded into DATE, and DOUBLE and FLOAT below are folded into
                ' DECIMAL, because GetMySQLTableType only produces DATE and DECIMAL for these. A
                ' DOUBLE with no size reads as length 0 and decimals 0.
                Case "DATETIME", "DATE"
                    cRow("FIELDTYPE") = "DATE"
                    cRow("FIELDLEN") = 0
                    cRow("FIELDDEC") = 0
                Case "DOUBLE", "FLOAT", "DECIMAL"
                    cRow("FIELDTYPE") = "DECIMAL"
                    If parenPos >= 0 AndAlso closeParenPos > parenPos Then
                        Dim lenStr As String = fieldType.Substring(parenPos + 1, closeParenPos - parenPos - 1)
                        Dim lenParts() As String = lenStr.Split(","c)
                        If lenParts.Length > 0 Then
                            cRow("FIELDLEN") = CInt(Val(lenParts(0)))
                        Else
                            cRow("FIELDLEN") = 0
                        End If
                        If lenParts.Length > 1 Then
                            cRow("FIELDDEC") = CInt(Val(lenParts(1)))
                        Else
                            cRow("FIELDDEC") = 0
                        End If
                    Else
                        cRow("FIELDLEN") = 0
                        cRow("FIELDDEC") = 0
                    End If
                ' An INT with no size is given length 4, while TINYINT below is always length 1
                ' whatever size the server reports.
                Case "INT"
                    cRow("FIELDTYPE") = "INT"
                    If parenPos >= 0 AndAlso closeParenPos > parenPos Then
                        cRow("FIELDLEN") = CInt(Val(fieldType.Substring(parenPos + 1, closeParenPos - parenPos - 1)))
                    Else
                        cRow("FIELDLEN") = 4
                    End If
                    cRow("FIELDDEC") = 0
                Case "BIT"
                    cRow("FIELDTYPE") = "BIT" 'Originally with INT, which makes Tynint=INT on defining new structureso I have to put BIT here
                    cRow("FIELDLEN") = 1
                    cRow("FIELDDEC") = 0
                Case "TINYINT"
                    cRow("FIELDTYPE") = "TINYINT"
                    cRow("FIELDLEN") = 1
                    cRow("FIELDDEC") = 0
                Case "TEXT"
                    cRow("FIELDTYPE") = "TEXT"
                    cRow("FIELDLEN") = 0
                    cRow("FIELDDEC") = 0
                ' For an unrecognised type a message is shown, and the row is still added with
                ' its base type as FIELDTYPE and FIELDLEN and FIELDDEC set to 0.
                Case Else
                    Main.mse("Er427:" & atype.ToString)
                    cRow("FIELDTYPE") = atype
                    cRow("FIELDLEN") = 0
                    cRow("FIELDDEC") = 0
            End Select

            dsColumns.Tables(0).Rows.Add(cRow)
        Next

        Return dsColumns
    End Function
#End Region
End Class
