' Builds parameterized MySQL update and insert commands from the field descriptions in
' TablesStructure, migrates old column-based data into detail tables, and applies structure
' changes and indexes table by table. TablesStructure.Tables(0) holds one row per field, with
' TABLENAME, FIELDNAME, FIELDTYPE and FIELDLEN; the command builders filter it by table and map
' each field type to a MySqlDbType and a parameter size. GetDataViewTablesList turns the same rows
' into dsTablesList, a list of tables with a STATUS column. ModiStruOneTable reads and writes that
' STATUS by row position, so the list must be built before it is called. Progress goes to an
' FrReindex form only when one is passed as lo.
Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient

Partial Public Class DataStructure : Implements IDisposable

#Region "members"

#End Region

#Region "SQL Coammands"

    Public Function GetUpdateCommand(ByVal TableName As String, ByVal rw As DataRow, _
        ByVal CurID As Integer, ByVal lConnection As MySqlConnection) As MySqlCommand
        Dim txt As String
        Dim cmd As MySqlCommand
        Dim dv As DataView
        Dim ind As Integer, indID As Integer
        Dim lfl As Boolean
        Dim fldnm As String, Fldtyp As MySqlDbType
        Dim FldLen As Integer

        txt = "update " & TableName & " set "
        dv = New DataView(Me.TablesStructure.Tables(0))
        dv.AllowNew = False
        ' Both sides are trimmed, so padding in the stored TABLENAME or in the argument does not
        ' stop a match.
        dv.RowFilter = "trim([TABLENAME])='" & Trim(TableName) & "'"
        Dim num As Integer = dv.Count

        lfl = True
        For ind = 0 To num - 1
            fldnm = Trim(dv(ind).Item("FIELDNAME").ToString)
            ' ID is kept out of the SET list and its view position remembered, so its parameter
            ' can be added separately for the WHERE clause.
            If fldnm = "ID" Then
                indID = ind
            Else
                If rw.Table.Columns.Contains(fldnm) Then
                    If Not lfl Then
                        txt = txt & ","
                    End If
                    txt = txt & fldnm & "=@" & fldnm

                    lfl = False
                End If
            End If
        Next ind

        txt = txt & " where ID=@ID"

        cmd = New MySqlCommand(txt, lConnection)
        ' This second pass applies the same filter and column test as the SQL pass, so every @name
        ' placeholder gets exactly one parameter.
        For ind = 0 To num - 1
            If Trim(dv(ind).Item("FIELDNAME").ToString) <> "ID" Then
                fldnm = Trim(dv(ind).Item("FIELDNAME").ToString)
                If rw.Table.Columns.Contains(fldnm) Then
                    Fldtyp = Me._GetFieldNewType(dv(ind).Item("FIELDTYPE").ToString)
                    FldLen = Me._GetFieldNewLen(dv(ind).Item("FIELDTYPE").ToString, dv(ind).Item("FIELDLEN"))
                    ' The parameter's type and size come from the field's FIELDTYPE and FIELDLEN.
                    ' Its source column is the field name, and its value is copied from the row.
                    cmd.Parameters.Add("@" & fldnm, Fldtyp, FldLen, fldnm).Value = rw(fldnm)
                    ' Parameters are traced only for tables that SaveLengthTrace selects, and the
                    ' full SQL is traced once the ID parameter is in.
                    If SaveLengthTrace.IsTargetTable(TableName) Then
                        SaveLengthTrace.LogParameter("GetUpdateCommand", TableName, cmd.Parameters("@" & fldnm))
                    End If
                End If
            End If
        Next ind
        fldnm = Trim(dv(indID).Item("FIELDNAME").ToString)
        Fldtyp = Me._GetFieldNewType(dv(indID).Item("FIELDTYPE").ToString)
        FldLen = Me._GetFieldNewLen(dv(indID).Item("FIELDTYPE").ToString, dv(indID).Item("FIELDLEN"))
        ' The ID parameter takes its value from rw("ID") and its type and size from the remembered
        ' ID field.
        cmd.Parameters.Add("@" & fldnm, Fldtyp, FldLen, fldnm).Value = rw("ID")
        If SaveLengthTrace.IsTargetTable(TableName) Then
            SaveLengthTrace.Write("GetUpdateCommand | " & TableName & " sql=" & txt)
            SaveLengthTrace.LogParameter("GetUpdateCommand", TableName, cmd.Parameters("@" & fldnm))
        End If

        GetUpdateCommand = cmd
    End Function

    Public Function GetInsertCommand(ByVal TableName As String, ByVal rw As DataRow, _
        ByVal CurID As Integer, ByVal lConnection As MySqlConnection) As MySqlCommand
        Dim txt As String
        Dim cmd As MySqlCommand
        Dim dv As DataView

        Dim ind As Integer
        Dim lfl As Boolean
        Dim fldnm As String, Fldtyp As MySqlDbType
        Dim FldLen As Integer

        txt = "insert into " & TableName & " ("
        dv = New DataView(Me.TablesStructure.Tables(0))
        dv.AllowNew = False
        dv.RowFilter = "trim([TABLENAME])='" & Trim(TableName) & "'"
        Dim num As Integer = dv.Count

        lfl = True
        For ind = 0 To num - 1
            fldnm = Trim(dv(ind).Item("FIELDNAME").ToString)
            If rw.Table.Columns.Contains(fldnm) Then
                If Not lfl Then
                    txt = txt & ","
                End If
                txt = txt & fldnm
                lfl = False
            End If
        Next ind
        txt = txt & ") VALUES ("
        lfl = True
        For ind = 0 To num - 1
            fldnm = Trim(dv(ind).Item("FIELDNAME").ToString)
            If rw.Table.Columns.Contains(fldnm) Then
                If Not lfl Then
                    txt = txt & ","
                End If
                txt = txt & "@" & fldnm
                lfl = False
            End If
        Next ind
        txt = txt & ")"

        cmd = New MySqlCommand(txt, lConnection)
        For ind = 0 To num - 1
            fldnm = Trim(dv(ind).Item("FIELDNAME").ToString)
            If rw.Table.Columns.Contains(fldnm) Then
                Fldtyp = Me._GetFieldNewType(dv(ind).Item("FIELDTYPE").ToString)
                FldLen = Me._GetFieldNewLen(dv(ind).Item("FIELDTYPE").ToString, dv(ind).Item("FIELDLEN"))
                cmd.Parameters.Add("@" & fldnm, Fldtyp, FldLen, fldnm).Value = rw(fldnm)
                If SaveLengthTrace.IsTargetTable(TableName) Then
                    SaveLengthTrace.LogParameter("GetInsertCommand", TableName, cmd.Parameters("@" & fldnm))
                End If
            End If
        Next ind
        Fldtyp = Nothing
        ' The view is needed only to read field descriptions, so it is released once all
        ' parameters hold their values.
        dv.Dispose()
        dv = Nothing
        If SaveLengthTrace.IsTargetTable(TableName) Then
            SaveLengthTrace.Write("GetInsertCommand | " & TableName & " sql=" & txt)
        End If
        GetInsertCommand = cmd
    End Function

#End Region

#Region "Fix Data"


    ''' <summary>
    ''' Reads each PATIENT2 row whose PIIDINSUR is above 0 and writes two InsurDetails rows for it.
    ''' The first is "Primary", built from the PI* columns; the second is "Secondary", built from
    ''' the SI* columns. Both rows are marked active and use the patient's ID as IDPATIENT. The
    ''' secondary row is written even when the SI* columns are empty. The connection is closed after
    ''' the loop.
    ''' </summary>
    Public Function InsuranceMove(ByVal lo As Object) As Boolean

        Dim st As String, dv As DataView, rw As DataRow
        st = " select ID,PIIDINSUR,PIIDNO,PIGROUPNO,PIEMPLOYER,PISTDATE,PIEXPDATE,PICOPAYIND,PICOPAYDOL,PICOPAYPER,PIASSAME,PILASTNAME," & _
            "PIFIRSTNAM,PIADDRESS,PICITY,PIIDSTATE,PIZIPCODE,PIZIPEXT,PIIDPATINS,PIISSIGN,PIDOB,PISEX, " & _
            "SIIDINSUR,SIIDNO,SIGROUPNO,SIEMPLOYER,SISTDATE,SIEXPDATE,SICOPAYIND,SICOPAYDOL,SICOPAYPER,SIASSAME,SILASTNAME," & _
            "SIFIRSTNAM,SIADDRESS,SICITY,SIIDSTATE,SIZIPCODE,SIZIPEXT,SIIDPATINS,SIISSIGN,SIDOB,SISEX" & _
            " from PATIENT2 WHERE PIIDINSUR > 0 "

        dv = Main.DM.GetData(st)
        For Each rw In dv.Table.Rows
            If Not Main.DM Is Nothing Then

                Dim frw As DataRow = Main.DM.InsurDetails.GetNewRow()
                frw("IDPATIENT") = rw("ID")
                frw("IDINSUR") = rw("PIIDINSUR")
                frw("IDNO") = rw("PIIDNO")
                frw("GROUPNO") = rw("PIGROUPNO")
                frw("EMPLOYER") = rw("PIEMPLOYER")
                frw("STDATE") = rw("PISTDATE")
                frw("EXPDATE") = rw("PIEXPDATE")
                frw("COPAYIND") = rw("PICOPAYIND")
                frw("COPAYDOL") = rw("PICOPAYDOL")
                frw("COPAYPER") = rw("PICOPAYPER")
                frw("ASSAME") = rw("PIASSAME")
                frw("LASTNAME") = rw("PILASTNAME")
                frw("FIRSTNAM") = rw("PIFIRSTNAM")
                frw("ADDRESS") = rw("PIADDRESS")
                frw("CITY") = rw("PICITY")
                frw("IDSTATE") = rw("PIIDSTATE")
                frw("ZIPCODE") = rw("PIZIPCODE")
                frw("ZIPEXT") = rw("PIZIPEXT")
                frw("IDPATINS") = rw("PIIDPATINS")
                frw("ISSIGN") = rw("PIISSIGN")
                frw("DOB") = rw("PIDOB")
                frw("SEX") = rw("PISEX")
                frw("INSTYPE") = "Primary"
                frw("ISACTIVE") = True
                Main.DM.InsurDetails.SaveRow(frw)

                ' A fresh row is requested for the secondary record, so the saved primary row is
                ' not overwritten.
                frw = Main.DM.InsurDetails.GetNewRow()
                frw("IDPATIENT") = rw("ID")
                frw("IDINSUR") = rw("SIIDINSUR")
                frw("IDNO") = rw("SIIDNO")
                frw("GROUPNO") = rw("SIGROUPNO")
                frw("EMPLOYER") = rw("SIEMPLOYER")
                frw("STDATE") = rw("SISTDATE")
                frw("EXPDATE") = rw("SIEXPDATE")
                frw("COPAYIND") = rw("SICOPAYIND")
                frw("COPAYDOL") = rw("SICOPAYDOL")
                frw("COPAYPER") = rw("SICOPAYPER")
                frw("ASSAME") = rw("SIASSAME")
                frw("LASTNAME") = rw("SILASTNAME")
                frw("FIRSTNAM") = rw("SIFIRSTNAM")
                frw("ADDRESS") = rw("SIADDRESS")
                frw("CITY") = rw("SICITY")
                frw("IDSTATE") = rw("SIIDSTATE")
                frw("ZIPCODE") = rw("SIZIPCODE")
                frw("ZIPEXT") = rw("SIZIPEXT")
                frw("IDPATINS") = rw("SIIDPATINS")
                frw("ISSIGN") = rw("SIISSIGN")
                frw("DOB") = rw("SIDOB")
                frw("SEX") = rw("SISEX")
                frw("INSTYPE") = "Secondary"
                frw("ISACTIVE") = True
                Main.DM.InsurDetails.SaveRow(frw)


            End If
        Next
        Main.DM.CloseConnection()
        Return True
    End Function


    ''' <summary>
    ''' Turns the six IDTRn/SUMDETn slot pairs of each paynadj row into separate PaynAdjDetails
    ''' rows. It first sets each null IDTRn to 0 in the database, and SUMDETn with it. These updates
    ''' change the database, not the view that was passed in, so the loop still checks for DBNull
    ''' itself.
    ''' </summary>
    Private Function PaynAdjDetailsFix(ByVal dvOldPaynAdj As DataView, ByVal lo As Object) As Boolean
        'for each line in PaynAdj create the details 
        Dim row As DataRowView, rwPaynAdjDet As DataRow
        Dim Ind As Integer, indDet As Integer
        Dim IdTr As Integer

        Main.DM.Execute("update paynadj set idtr1 = 0, SUMDET1 = 0 where idtr1 is null")
        Main.DM.Execute("update paynadj set idtr2 = 0, SUMDET2 = 0 where idtr2 is null")
        Main.DM.Execute("update paynadj set idtr3 = 0, SUMDET3 = 0 where idtr3 is null")
        Main.DM.Execute("update paynadj set idtr4 = 0, SUMDET4 = 0 where idtr4 is null")
        Main.DM.Execute("update paynadj set idtr5 = 0, SUMDET5 = 0 where idtr5 is null")
        Main.DM.Execute("update paynadj set idtr6 = 0, SUMDET6 = 0 where idtr6 is null")


        For Ind = 0 To dvOldPaynAdj.Count - 1
            row = dvOldPaynAdj(Ind)
            If Not row Is Nothing Then
                ' Slots are read in order, and the first null or non-positive IDTR ends the row.
                ' For example, IDTR1=15, IDTR2=0 and IDTR3=9 give one detail row for 15; slot 3 is
                ' never reached.
                For indDet = 1 To 6
                    ' String.Format gets no placeholders here, so it only returns the built column
                    ' name such as "IDTR2".
                    If IsDBNull(row(String.Format("IDTR" & indDet.ToString))) OrElse CInt(row(String.Format("IDTR" & indDet.ToString))) <= 0 Then Exit For
                    IdTr = 0

                    IdTr = CInt(row(String.Format("IDTR" & indDet.ToString)))

                    rwPaynAdjDet = Main.DM.PaynAdjDetails.GetNewRow
                    rwPaynAdjDet("IDPAYNADJ") = row("ID")
                    rwPaynAdjDet("IDTRANSACT") = IdTr
                    ' Each detail takes the paynadj ID, the transaction ID from the slot and the
                    ' matching SUMDETn amount as a Decimal.
                    rwPaynAdjDet("AMOUNT") = CDec(row(String.Format("SUMDET" & indDet.ToString)))
                    Main.DM.PaynAdjDetails.SaveRowById(rwPaynAdjDet, 0)
                Next indDet

                ' Progress advances once per source row, counted from 1 against the view's total.
                If Not lo Is Nothing Then CType(lo, FrReindex).ProgBarRefresh(Ind + 1, dvOldPaynAdj.Count)
            End If
        Next

        Return True

    End Function

#End Region ' Fix Data

#Region "tables treatment"

    ''' <summary>
    ''' Maps a FIELDTYPE string to the MySqlDbType used for command parameters. VARCHAR and CHAR map
    ''' to String, and the three numeric kinds map to Decimal. An unrecognized type is reported
    ''' through Main.mse with code Er521 and falls back to String.
    ''' </summary>
    Private Function _GetFieldNewType(ByVal lcType As String) As MySqlDbType
        Dim t1 As MySqlDbType

        Select Case lcType
            Case "VARCHAR", "CHAR"
                t1 = MySqlDbType.String
            Case "TEXT"
                t1 = MySqlDbType.Text
            Case "DECIMAL", "FLOAT", "NUMERIC"
                t1 = MySqlDbType.Decimal
            Case "INT"
                t1 = MySqlDbType.Int32
            ' BIT and TINYINT both bind as Int16, and each date and time kind binds as its own type.
            Case "BIT", "TINYINT"
                t1 = MySqlDbType.Int16
            Case "DATE"
                t1 = MySqlDbType.Date
            Case "DATETIME"
                t1 = MySqlDbType.DateTime
            Case "TIMESTAMP"
                t1 = MySqlDbType.Timestamp
            Case "TIME"
                t1 = MySqlDbType.Time
            Case Else
                Call Main.mse("Er521:" & lcType)
                t1 = MySqlDbType.String
        End Select
        Return t1
    End Function

    ''' <summary>
    ''' Returns the parameter size for a field. Character, numeric, BIT/TINYINT and date/time types
    ''' use the stored FIELDLEN as is. INT is fixed at 8 and TEXT at 65535. An unrecognized type is
    ''' reported with code Er788 and gets size 0.
    ''' </summary>
    Private Function _GetFieldNewLen(ByVal lcType As String, ByVal lnLen As Integer) As Integer
        Dim t1 As Integer
        Select Case lcType
            Case "VARCHAR", "CHAR"
                t1 = lnLen
            Case "DECIMAL", "FLOAT", "NUMERIC"
                t1 = lnLen
            Case "INT"
                t1 = 8
            Case "BIT", "TINYINT"
                t1 = lnLen
            Case "TEXT"
                t1 = 65535
            Case "DATE", "DATETIME", "TIME", "TIMESTAMP"
                t1 = lnLen
            Case Else
                Call Main.mse("Er788:" & lcType)
                t1 = 0
        End Select
        Return t1
    End Function

    ''' <summary>
    ''' Returns the table names in structure order. Because it calls GetDataViewTablesList, it also
    ''' rebuilds dsTablesList, which resets every STATUS to "?".
    ''' </summary>
    Public Function GetNameTables() As ArrayList
        Dim i1 As Integer
        Dim dv As DataView
        Dim al As ArrayList

        dv = Me.GetDataViewTablesList
        al = New ArrayList()
        For i1 = 0 To dv.Count - 1
            al.Add(CStr(dv(i1)("TABLENAME")))
        Next i1
        dv.Dispose()
        dv = Nothing
        Return al
    End Function

    ''' <summary>
    ''' Rebuilds dsTablesList as a new DataSet on each call, with one row per table and STATUS "?".
    ''' A name is added only when it differs from the row just before it. This assumes the structure
    ''' rows are grouped by table: the sequence A,A,B,A yields the three rows A, B, A. The variable
    ''' cur starts as "?", so the first structure row always adds an entry unless its name is "?".
    ''' </summary>
    Public Function GetDataViewTablesList() As DataView
        Dim rw As DataRow

        dsTablesList = New DataSet()
        dsTablesList.Tables.Add()
        dsTablesList.Tables(0).TableName = "TABLESLIST"
        dsTablesList.Tables(0).Columns.Add(New DataColumn("TABLENAME", Type.GetType("System.String")))
        dsTablesList.Tables(0).Columns.Add(New DataColumn("STATUS", Type.GetType("System.String")))

        ' The resulting view is also kept in dvTablesList, so callers and the form share the same
        ' rows.
        Dim num As Integer = Me.TablesStructure.Tables(0).Rows.Count

        Dim ind As Integer, cur As String = "?"
        For ind = 0 To num - 1
            If Not cur = Me.TablesStructure.Tables(0).Rows(ind)("TABLENAME").ToString Then
                cur = Me.TablesStructure.Tables(0).Rows(ind)("TABLENAME").ToString
                rw = dsTablesList.Tables(0).NewRow()
                rw("TABLENAME") = cur
                rw("STATUS") = "?"
                dsTablesList.Tables(0).Rows.Add(rw)
            End If
        Next ind

        dvTablesList = New DataView(dsTablesList.Tables(0))

        Return dvTablesList
    End Function

#End Region 'tables treatment

#Region "functions and subs called from FrReindx"

    ''' <summary>
    ''' CurRowIndex is a position in dsTablesList. A table already marked ST_OK is skipped and still
    ''' returns True. Otherwise the status becomes ST_MODISTRU before any work, so the form can show
    ''' it. A failure sets ST_ERRCREATEFILE or ST_ERRMODIFILE and returns False; success sets ST_OK.
    ''' </summary>
    Public Function ModiStruOneTable(ByVal CurRowIndex As Integer, ByVal lo As Object) As Boolean
        Dim sFilesTable As String

        If Not dsTablesList.Tables(0).Rows(CurRowIndex)("STATUS").ToString = ST_OK Then
            ReindexLog("APPLY-ATTEMPT table=" & dsTablesList.Tables(0).Rows(CurRowIndex)("TABLENAME").ToString.Trim & " statusFlag=" & dsTablesList.Tables(0).Rows(CurRowIndex)("STATUS").ToString.Trim & " reason=status is not OK")
            Dim lflCreateFile As Boolean = False
            dsTablesList.Tables(0).Rows(CurRowIndex)("STATUS") = ST_MODISTRU
            RefreshReindexForm(lo)
            sFilesTable = Trim(dsTablesList.Tables(0).Rows(CurRowIndex)("TABLENAME").ToString.ToUpper)

            ' Insurance data is moved only while PATIENT2 is being processed, INSURDETAILS did not
            ' exist and PATIENT2 did. The move runs before _ModiStruTable changes PATIENT2. A
            ' failed move only shows a message box, and processing goes on.
            If sFilesTable.Equals("PATIENT2") And Not Main.IsTableInsurDetailsExist And Main.IsTablePatient2Exist Then
                If Not InsuranceMove(lo) Then
                    MsgBox("Error moving Insurance Data", MsgBoxStyle.Critical, "System error")
                End If
            End If

            ' When COPAYREFUND does not exist yet but COPAY does, all of COPAY is loaded into
            ' dvCopay before COPAY's structure is changed.
            If sFilesTable.Equals("COPAY") Then
                If CheckIfTableExists("COPAYREFUND", False) = False Then
                    If CheckIfTableExists("COPAY", False) = True Then
                        dvCopay = Main.DM.GetData("SELECT * FROM COPAY")
                    End If
                End If
            End If

            ' A table that has to be created first is flagged through lflCreateFile, so
            ' _ModiStruTable knows it starts from an empty table.
            If Not Main.DS.CheckIfTableExists(sFilesTable, False) Then
                If Not _CreateEmptyTable(sFilesTable) Then
                    dsTablesList.Tables(0).Rows(CurRowIndex)("STATUS") = ST_ERRCREATEFILE
                    Return False
                Else
                    lflCreateFile = True
                End If
            End If

            If Not _ModiStruTable(sFilesTable, lflCreateFile, lo) Then
                dsTablesList.Tables(0).Rows(CurRowIndex)("STATUS") = ST_ERRMODIFILE
                Return False
            Else
                dsTablesList.Tables(0).Rows(CurRowIndex)("STATUS") = ST_OK
                ReindexLog("APPLY-END table=" & sFilesTable & " success=True")
            End If
        Else
            ReindexLog("APPLY-SKIP table=" & dsTablesList.Tables(0).Rows(CurRowIndex)("TABLENAME").ToString.Trim & " statusFlag=" & dsTablesList.Tables(0).Rows(CurRowIndex)("STATUS").ToString.Trim & " reason=status flag is OK, ModiStruOneTable did not call _ModiStruTable")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs the structure step for every listed table without a form, and stops at the first table
    ''' that fails. Rebuilding the list resets every STATUS to "?", so no table is skipped as
    ''' already OK. The two existence flags are captured before the loop, so the PATIENT2 step sees
    ''' whether INSURDETAILS existed before the run.
    ''' </summary>
    Public Function ApplyStructureChangesWithoutUi() As Boolean
        Dim dv As DataView = Me.GetDataViewTablesList()
        Dim ind As Integer

        Main.IsTableInsurDetailsExist = CheckIfTableExists("INSURDETAILS", False)
        Main.IsTablePatient2Exist = CheckIfTableExists("PATIENT2", False)

        For ind = 0 To dv.Table.Rows.Count - 1
            If Not Me.ModiStruOneTable(ind, Nothing) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds the table list again and asks CreateIndexForTable for each trimmed, upper-cased name.
    ''' The first failure ends the loop with False.
    ''' </summary>
    Public Function EnsureIndexesWithoutUi() As Boolean
        Dim dv As DataView = Me.GetDataViewTablesList()
        Dim ind As Integer

        For ind = 0 To dv.Table.Rows.Count - 1
            Dim tableName As String = CStr(dv.Table.Rows(ind)("TABLENAME")).Trim.ToUpper
            If Not Me.CreateIndexForTable(tableName) Then Return False
        Next

        Return True
    End Function


#End Region ' functions and subs called from FrReindx

#Region "Refresh Progress Bar"
    ''' <summary>
    ''' The type test turns a Nothing or non-form argument into a no-op, which the headless entry
    ''' points rely on when they pass Nothing.
    ''' </summary>
    Private Sub RefreshReindexForm(ByVal lo As Object)
        If TypeOf lo Is FrReindex Then
            CType(lo, FrReindex).FormRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Forwards a progress value and maximum to the form only when lo is an FrReindex.
    ''' </summary>
    Private Sub RefreshReindexProgress(ByVal lo As Object, ByVal value As Integer, ByVal maximum As Integer)
        If TypeOf lo Is FrReindex Then
            CType(lo, FrReindex).ProgBarRefresh(value, maximum)
        End If
    End Sub 'RefreshReindexProgress


#End Region


End Class
