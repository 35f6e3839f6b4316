' Migrates a folder of FoxPro .DBF tables into a newly created MySQL schema from a Windows form,
' then checks row counts and can point the application's INI settings at the new schema. Run2 runs
' the whole job in order: validate and create the schema, list the .DBF files, build connections,
' create each MySQL table from the OLE DB column schema through GetTableStructure and
' GenerateCreateMySQLTableScript, copy rows with AddBatchedDataMySQL, then compare counts table by
' table. The BackgroundWorker only marshals Run2 back onto the UI thread. Cancelling therefore
' means raising a flag, which Run2 and AddBatchedDataMySQL poll while Log pumps window messages.
' The two connections are fields shared by the helpers, which open and close them around each
' call.
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports MySql.Data
Imports System
Imports System.Data
Imports System.Text
Imports System.ComponentModel
Imports System.Threading
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports ClosedXML.Excel
Imports System.Data.OleDb
Imports System.IO
Imports System.Security.Cryptography

Public Class FrMigrate
    ''' <summary>
    ''' Built by CreateFoxProConn over the chosen folder and left closed between uses; the count and
    ''' schema helpers open and close it themselves, and DataAdapter.Fill opens and closes it when
    ''' it finds it closed.
    ''' </summary>
    Private ConnFox As OleDbConnection
    ''' <summary>
    ''' Points at the new schema and is built by CreateMySqlConn only after CreateMySQLSchema has
    ''' succeeded; CreateEmptyTable, AddBatchedDataMySQL and the count helper open it and close it
    ''' again in Finally.
    ''' </summary>
    Private ConnMySQL As MySqlConnection
    ''' <summary>
    ''' Full paths of the .DBF files found by GetFoxProSchema; the create, copy and verify loops in
    ''' Run2 each derive the table name from these paths.
    ''' </summary>
    Private arFoxTables As ArrayList
    ''' <summary>
    ''' Does no migration work itself; its CancellationPending flag is the cancel signal that the
    ''' migration loops read.
    ''' </summary>
    Private WithEvents bw As New BackgroundWorker()

    Public Sub New()
        InitializeComponent()
        ' Without this, CancelAsync in the Cancel, Run and closing handlers would throw
        ' InvalidOperationException.
        bw.WorkerSupportsCancellation = True
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCancel.Click
        ' Once a cancel is pending, a second click does nothing; otherwise the flag is raised and
        ' the form closes, and Run2 sees the flag at its next check.
        If Not bw.CancellationPending Then
            bw.CancelAsync()
            Me.Close()
        End If
    End Sub

    Private Sub BtBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtBrowse.Click
        Dim f As New FolderBrowserDialog
        If f.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The trailing backslash keeps the path in folder form; Directory.GetFiles and the OLE
            ' DB data source accept the path with or without it.
            Me.TxFoxPath.Text = f.SelectedPath & "\"
        End If
    End Sub
    Private Sub BtRun_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtRun.Click
        LbLog.Items.Clear()
        ' A run already in progress is asked to cancel instead of being started again, because
        ' RunWorkerAsync throws on a busy worker.
        If bw.IsBusy Then
            bw.CancelAsync()
            Return
        End If
        ' bw_DoWork marshals Run2 onto the UI thread, because Run2 works with the form's controls.
        bw.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread and stops at the first failing step, because each stage runs only
    ''' while isSuccess is still True. Schema creation comes first, so a bad or taken name is
    ''' rejected before any FoxPro work, and the connections are built only after both checks pass.
    ''' Cancellation is polled between tables and rows and does not interrupt a call already in
    ''' progress.
    ''' </summary>
    Private Sub Run2()
        ' An empty or blank path skips everything and only shows a message box.
        If Not TxFoxPath.Text.Trim.Equals("") Then
            SetControls(False)
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Log("Operation Started")
            Dim isSuccess As Boolean = True
            ' Create MySQL Schema
            If isSuccess = True Then isSuccess = CreateMySQLSchema()
            ' Generate List of Tables from FoxPro Database
            If isSuccess = True Then isSuccess = GetFoxProSchema()
            'Create FoxPro and MySQL Connections
            If isSuccess Then
                ' Both calls only build connection objects; nothing is opened here.
                CreateFoxProConn()
                CreateMySqlConn()
            End If
            'Create Tables in the new schema
            If isSuccess Then
                LbStauts.Text = "Creating Tables. Please Wait..."
                ' Each CreateNewTable call opens and closes ConnMySQL itself. A table that fails
                ' is reported by CreateEmptyTable but does not stop the loop, and the count check
                ' later flags it if its rows are missing.
                For Each tableName As String In arFoxTables
                    If Not bw.CancellationPending Then
                        CreateNewTable(tableName)
                    End If
                Next
                LbStauts.Text = ""
            End If
            'Populate Data
            If isSuccess Then
                For Each tableName As String In arFoxTables
                    ' Reduces a full path to the upper-case table name: C:\data\cust.dbf gives
                    ' cust.dbf, and dropping the four-character extension then gives CUST.
                    tableName = tableName.Substring(tableName.LastIndexOf("\"c) + 1)
                    tableName = tableName.Substring(0, tableName.Length - 4).ToUpper
                    Dim dt As New DataTable
                    ' The whole table is read into memory at once; Fill opens the closed FoxPro
                    ' connection for the read and closes it again.
                    dt = GetDataFoxPro(tableName)
                    If Not bw.CancellationPending Then
                        Log("Migrating data for table : " & tableName)
                        ' Rows are sent in batched inserts of 500. The return value is not checked
                        ' here, so failures show up in the log and in the count comparison below.
                        AddBatchedDataMySQL(tableName, dt, 500)
                    Else
                        ' A pending cancel leaves Run2 straight away, so the verify step and the
                        ' final messages are not run.
                        Return
                    End If
                Next
            End If
            If isSuccess Then
                LbStauts.Text = "Starting Verifying Process. Please Wait!"
                ' Collects one "NAME,foxCount,mySqlCount" string per table.
                Dim arResults As New ArrayList
                Dim isVerify As Boolean = True
                Dim str As String = ""
                For Each fileName As String In arFoxTables
                    Dim TableName As String = fileName
                    TableName = TableName.Substring(TableName.LastIndexOf("\"c) + 1)
                    TableName = TableName.Substring(0, TableName.Length - 4).ToUpper
                    Log("Verifying Table: " & TableName)
                    ' Both count helpers log the error and return 0 when their query fails.
                    Dim foxCount As Long = GetDataCountFoxPro(TableName)
                    Dim mySQlCount As Long = GetDataCountMySQL(TableName)
                    arResults.Add(TableName & "," & foxCount & "," & mySQlCount)
                    ' Any mismatch marks the whole run as failed and adds the table to a
                    ' comma-separated list, e.g. CUST, ORDERS.
                    If foxCount <> mySQlCount Then
                        isVerify = False
                        If str.Equals("") Then
                            str = TableName
                        Else
                            str &= ", " & TableName
                        End If
                    End If
                Next
                If Not isVerify Then
                    MessageBox.Show("Migration Tool Failed to convert ALL rows of the following tables: " & str)
                    Log("Migration Tool Failed to convert ALL rows of the following tables: " & str)
                    isSuccess = False
                Else
                    MessageBox.Show("All Tables Migrated Successfully")
                    Log("All Tables Migrated Successfully")
                End If
            End If
            If isSuccess Then
                'Close the Import Form
                Log("Opertaion Completed")
                LbStauts.Text = "Finished"
                SetControls(True)
                Me.BtCancel.Text = "Close"
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ' Only on Yes are the current connection settings written back to the INI file,
                ' with DATABASE replaced by the new schema name and the password stored through
                ' GetEncryptedPassword. The form and the main form are then closed with the rerun
                ' flags set.
                If MessageBox.Show("Migration Completed Successfully. Do you want to use the new schema?", "Migration Result", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                    Dim objFileIni As New FileIni
                    objFileIni.LoadINI(Main.IniFilePath & Main.IniFile)
                    objFileIni.SetValue("SERVER", Main.DbServer)
                    objFileIni.SetValue("USERID", Main.DbUserId)
                    objFileIni.SetValue("PASSWORD", GetEncryptedPassword(Main.DbPassWord))
                    objFileIni.SetValue("DATABASE", TxtMySqlSchema.Text.Trim.Trim)
                    objFileIni.SetValue("POOLING", Main.DbPooling)
                    objFileIni.SetValue("PORT", Main.DbPort)
                    objFileIni.SetValue("BACKUPPATH", Main.BackupPath)
                    objFileIni.SaveINI(Main.IniFilePath & Main.IniFile)
                    'Restart MELVENIA Application
                    Main.IsNeedReRun = True
                    Main.IsCloseMELVENIABegin = True
                    Me.Close()
                    Main.oFrMain.CloseMELVENIA()
                End If
            Else
                ' End with Failure
                Log("Error: Opertaion Completed Unsuccessfully")
                SetControls(True)
            End If
        Else
            MsgBox("Please select FoxPro database.")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Pads the password with spaces to 30 characters, takes its ASCII bytes, runs them through the
    ''' cryptor from Main.getUserXXCryptor(True) and returns Base64 text. Longer passwords are not
    ''' cut, and characters outside ASCII become '?' under ASCIIEncoding. An empty password or any
    ''' error yields an empty string. Example: "abc" is encrypted as "abc" followed by 27 spaces.
    ''' </summary>
    Private Function GetEncryptedPassword(ByVal Password As String) As String
        If Password.Length = 0 Then
            Return ""
        End If
        Dim oICryptoTransform As ICryptoTransform = Main.getUserXXCryptor(True)
        Dim mytext As Byte() = New ASCIIEncoding().GetBytes(Password.PadRight(30))
        Dim ret As String = ""
        Try
            Dim Dencrypted As Byte() = Main.processUserCrypto(mytext, oICryptoTransform)
            ret = Convert.ToBase64String(Dencrypted, 0, Dencrypted.Length)
        Catch
            ret = ""
            Return ret
        End Try
        Return ret
    End Function
    Private Sub CreateMySqlConn()
        ' Built from Main's stored server settings, but with the database set to the new schema;
        ' the 240-second default command timeout applies to each batched insert and each table
        ' creation.
        ConnMySQL = New MySqlConnection("server=" & Main.DbServer & ";user id=" & Main.DbUserId & ";password=" & Main.DbPassWord & ";database=" & TxtMySqlSchema.Text.Trim & ";pooling=" & Main.DbPooling & ";port=" & Main.DbPort & ";Connection Timeout=20;default command timeout=240;")
    End Sub
    Private Sub CreateFoxProConn()
        Dim prov = "VFPOLEDB.1"
        ' The Visual FoxPro OLE DB provider takes the folder as its data source, so each .DBF in
        ' it can be queried by its bare table name.
        ConnFox = New OleDbConnection("provider=" & prov & ";data source=" & TxFoxPath.Text.Trim & ";timeout=0;")
    End Sub
    ''' <summary>
    ''' Returns False when no connection object exists or when Open throws; opening an already open
    ''' connection also throws and lands here.
    ''' </summary>
    Private Function OpenFoxProConnection() As Boolean
        Try
            If Not (ConnFox Is Nothing) Then
                ConnFox.Open()
            Else
                Return False
            End If
        Catch ex As Exception
            Log(ex.Message)
            Return False
        End Try
        Return True
    End Function
    Private Function CloseFoxProConnection() As Boolean
        Try
            If Not (ConnFox Is Nothing) Then
                If Not ConnFox.State = ConnectionState.Closed Then
                    ConnFox.Close()
                End If
            End If
        Catch ex As Exception
            Log(ex.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Has no Nothing check, so it must follow CreateMySqlConn; its callers pair it with
    ''' CloseMySQLConnection in a Finally block.
    ''' </summary>
    Private Function OpenMySQLConnection() As Boolean
        Try
            ConnMySQL.Open()
        Catch ex As Exception
            Log(ex.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Closes only a connection that exists and is not already closed, so it can run in Finally
    ''' blocks after an open that failed.
    ''' </summary>
    Private Function CloseMySQLConnection() As Boolean
        Try
            If Not (ConnMySQL Is Nothing) Then
                If Not ConnMySQL.State = ConnectionState.Closed Then
                    ConnMySQL.Close()
                End If
            End If
        Catch ex As Exception
            Log(ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Lists only the top level of the chosen folder and keeps files whose names end in .DBF in any
    ''' letter case. An empty result shows an error box and stops Run2.
    ''' </summary>
    Private Function GetFoxProSchema() As Boolean
        Dim Success As Boolean = False
        arFoxTables = New ArrayList()
        For Each fileName As String In IO.Directory.GetFiles(TxFoxPath.Text)
            If fileName.ToUpper.EndsWith(".DBF") Then
                arFoxTables.Add(fileName)
            End If
        Next
        If arFoxTables.Count = 0 Then
            Success = False
            MessageBox.Show("The assigned path of FoxPro database is incorrect because it does not contains *.DBF Files", "Connecting FoxPro DB Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Success = True
        End If
        Return Success
    End Function
    ''' <summary>
    ''' A blank name returns False without a message, which stops Run2 silently. The pattern limits
    ''' the name to letters, digits and underscores because the name is concatenated into SQL
    ''' unquoted: "sales_db2" passes and "my-db" fails. The schema is created through Main.DM,
    ''' because ConnMySQL is not built until later.
    ''' </summary>
    Private Function CreateMySQLSchema() As Boolean
        Dim sSchema As String = TxtMySqlSchema.Text
        Dim ret As Boolean = False
        If Not sSchema.Equals("") Then
            If Not Regex.IsMatch(sSchema, "^[A-Za-z0-9_]+$") Then
                MessageBox.Show("The Schema name may contain only letters, digits and underscores, please type different name and try again", "Schema Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TxtMySqlSchema.Focus()
                Return False
            End If
            ' A count of zero means the name is free; an existing schema is refused, so the
            ' migration never writes into it.
            If Main.DM.GetDataFieldInt("SELECT count(*) FROM INFORMATION_SCHEMA.SCHEMATA WHERE SCHEMA_NAME = '" & TxtMySqlSchema.Text & "'") = 0 Then
                'Create the schema and start using it
                Dim sCreateSchemaQuery As String = "CREATE DATABASE IF NOT EXISTS " & sSchema
                Main.DM.Execute(sCreateSchemaQuery)
                ret = True
            Else
                'We need to have a different name for the schema
                MessageBox.Show("The Schema name you have selected is currently in use, please type different name and try again", "Schema Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TxtMySqlSchema.Focus()
                ret = False
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Adds a timestamped entry in the current culture's date format; selecting the last item keeps
    ''' the newest line in view.
    ''' </summary>
    Private Sub Log(ByVal msg As String)
        LbLog.Items.Add(CStr(Now) & " - " & msg)
        LbLog.SelectedIndex = LbLog.Items.Count - 1
        ' Run2 runs on the UI thread, so the form is repainted and Cancel is served here.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Takes a full .DBF path, reads its column layout from FoxPro, turns it into a CREATE TABLE
    ''' statement and runs it. Returns True only when the MySQL table was created.
    ''' </summary>
    Private Function CreateNewTable(ByVal Table As String) As Boolean
        Dim FullFileName As String = Table.ToUpper
        Table = Table.Substring(Table.LastIndexOf("\"c) + 1)
        ' MySQL tables are created with upper-case names, the case the data and verify steps use
        ' too.
        Table = Table.Substring(0, Table.Length - 4).ToUpper
        Dim sTableStruct As DataSet = GetTableStructure(Table, FullFileName)
        Dim sqlQuery As String = GenerateCreateMySQLTableScript(Table, sTableStruct.Tables(0))
        If CreateEmptyTable(sqlQuery, Table) Then
            Log("Table " & Table & " created.")
        Else
            Return False
        End If
        Return True
    End Function
#Region "Data actions"
    ''' <summary>
    ''' Used for the data copy; a bad table name makes Fill throw, and the exception reaches Run2.
    ''' </summary>
    Private Function GetDataFoxPro(ByVal table As String) As DataTable
        Dim DT As New DataTable
        Dim Cmd As New OleDbCommand("SELECT * FROM " & table, ConnFox)
        Dim DA = New OleDbDataAdapter(Cmd)
        DA.Fill(DT)

        Return DT
    End Function
    ''' <summary>
    ''' Opens and closes the FoxPro connection around one scalar query. ExecuteScalar's result is
    ''' converted to Long, and any error leaves the result at 0.
    ''' </summary>
    Private Function GetDataCountFoxPro(ByVal table As String) As Long
        Dim dt As New DataTable
        Dim com As New OleDbCommand("SELECT count(*) FROM " & table, ConnFox)
        Dim ret As Long = 0
        Try
            OpenFoxProConnection()
            ret = com.ExecuteScalar
        Catch ex As Exception
            Log(ex.Message)
        Finally
            CloseFoxProConnection()
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Reads a whole MySQL table; Fill opens and closes ConnMySQL when it is closed.
    ''' </summary>
    Private Function GetDataMySQL(ByVal table As String) As DataTable
        Dim DT As New DataTable
        Dim Cmd As New MySqlCommand("SELECT * FROM " & table, ConnMySQL)
        Dim DA = New MySqlDataAdapter(Cmd)
        DA.Fill(DT)

        Return DT
    End Function
    ''' <summary>
    ''' Follows the same pattern as GetDataCountFoxPro, against the new schema.
    ''' </summary>
    Private Function GetDataCountMySQL(ByVal table As String) As Long
        Dim dt As New DataTable
        Dim com As New MySqlCommand("SELECT count(*) FROM " & table, ConnMySQL)
        Dim ret As Long = 0
        Try
            OpenMySQLConnection()
            ret = com.ExecuteScalar
        Catch ex As Exception
            Log(ex.Message)
        Finally
            CloseMySQLConnection()
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Row-by-row form of AddBatchedDataMySQL: one parameterised INSERT is executed per row. It
    ''' neither opens nor closes ConnMySQL, so the caller must have it open. Null values are only
    ''' logged, not replaced, and out-of-range dates become 1900-01-01. Returns False for an empty
    ''' table, on cancel, or on any error.
    ''' </summary>
    Private Function AddDataMySQL(ByVal table As String, ByVal dt As DataTable) As Boolean
        Try
            If dt.Rows.Count <= 0 Then
                Return False
            End If
            PbStatus.Minimum = 1
            PbStatus.Maximum = dt.Rows.Count

            ' Creates sql command
            LbStauts.Text = "Adding data for table : " & table
            ' Example for columns CODE and QTY: INSERT INTO CUST(CODE,QTY) VALUES (@CODE, @QTY).
            Dim sql As String = "INSERT INTO " & table & "("
            Dim IsFirst As Boolean = True

            'Generating column names
            For i = 0 To dt.Columns.Count - 1
                If i = 0 Then
                    sql &= dt.Columns(i).ColumnName
                Else
                    sql &= "," & dt.Columns(i).ColumnName
                End If
            Next

            sql &= ") VALUES ("
            IsFirst = True

            'Generating column parameters
            For i = 0 To dt.Columns.Count - 1
                If IsFirst Then
                    sql &= "@" & dt.Columns(i).ColumnName
                    IsFirst = False
                Else
                    sql &= ", @" & dt.Columns(i).ColumnName
                End If

            Next

            sql &= ")"

            'Generating the command body
            Dim Cmd = New MySqlCommand(sql, ConnMySQL)
            'Updating data type
            Cmd.Parameters.Clear()
            For i = 0 To dt.Columns.Count - 1

                Dim Par = New MySqlParameter

                Par.ParameterName = dt.Columns(i).ColumnName

                ' DataType.ToString gives the full type name, e.g. System.Int32, so the cases
                ' compare against upper-case full names. Other types are logged, and their
                ' parameter keeps its default type.
                Select Case dt.Columns(i).DataType.ToString.ToUpper.Trim
                    Case "SYSTEM.INT32"
                        Par.MySqlDbType = MySqlDbType.Int32
                    Case "SYSTEM.DECIMAL"
                        Par.MySqlDbType = MySqlDbType.Decimal
                    Case "SYSTEM.DATETIME"
                        Par.MySqlDbType = MySqlDbType.DateTime
                    Case "SYSTEM.BOOLEAN"
                        Par.MySqlDbType = MySqlDbType.Bit
                    Case "SYSTEM.STRING"
                        Par.MySqlDbType = MySqlDbType.String
                    Case Else
                        Log("Error while reading table:" & table & "  : Unknown Column Type " & dt.Columns(i).DataType.ToString())
                End Select
                Cmd.Parameters.Add(Par)

            Next

            ' Save each row in the table
            For i = 0 To dt.Rows.Count - 1
                'Updates Status bar with the current cell

                LbStauts.Text = "Adding record " & i + 1 & " of " & dt.Rows.Count

                Dim dr = dt.Rows(i)

                For iCol = 0 To dt.Columns.Count - 1

                    If dr(iCol) Is DBNull.Value Then
                        Log("Null Value detected.")
                    End If

                    'convert invalid or damaged dates to mysql dates
                    If dt.Columns(iCol).DataType.ToString.Trim.ToUpper = "SYSTEM.DATETIME" Then
                        ' Dates earlier than 1 January 1900 or more than ten years past today are
                        ' replaced, and the replacement is also written into the source row.
                        If CDate(dr(iCol)) < New DateTime(1900, 1, 1) Or CDate(dr(iCol)) > Today.AddYears(10) Then
                            dr(iCol) = New DateTime(1900, 1, 1)
                            Log("Invalid date detected.")
                        End If
                    End If

                    Cmd.Parameters(iCol).Value = dr(iCol)
                Next 'iCol
                If Not bw.CancellationPending Then
                    Cmd.ExecuteNonQuery()
                Else
                    Return False
                End If

                PbStatus.Value = i + 1

            Next

        Catch ex As Exception
            Log("Table" & table & ", Rec count : " & dt.Rows.Count.ToString)
            Log(ex.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Copies rows into dt1, a table with the same column names and types, fixing values on the
    ''' way, then lets a MySqlDataAdapter insert dt1's rows in groups of batchSize. Rows added
    ''' through dt1.Rows.Add are in the Added state, which is what makes Update run InsertCommand
    ''' for each of them. An empty source table returns False at once. A cancel is checked only
    ''' after the copy, before anything is sent.
    ''' </summary>
    Private Function AddBatchedDataMySQL(ByVal table As String, ByVal dt As DataTable, ByVal batchSize As Int32) As Boolean
        Try
            Dim dt1 As New DataTable
            If dt.Rows.Count <= 0 Then
                Return False
            End If
            PbStatus.Minimum = 1
            PbStatus.Maximum = dt.Rows.Count

            ' Creates sql command
            LbStauts.Text = "Adding data for table : " & table
            Dim sql As String = "INSERT INTO " & table & "("
            Dim IsFirst As Boolean = True

            'Generating column names
            For i = 0 To dt.Columns.Count - 1
                If i = 0 Then
                    sql &= dt.Columns(i).ColumnName
                Else
                    sql &= "," & dt.Columns(i).ColumnName
                End If
                ' dt1 mirrors dt's columns, so each parameter's SourceColumn finds its value by
                ' name during Update.
                dt1.Columns.Add(New DataColumn(dt.Columns(i).ColumnName, dt.Columns(i).DataType))
            Next

            sql &= ") VALUES ("
            IsFirst = True

            'Generating column parameters
            For i = 0 To dt.Columns.Count - 1
                If IsFirst Then
                    sql &= "@" & dt.Columns(i).ColumnName
                    IsFirst = False
                Else
                    sql &= ", @" & dt.Columns(i).ColumnName
                End If

            Next

            sql &= ")"

            'Generating the command body
            Dim Cmd = New MySqlCommand(sql, ConnMySQL)
            'Updating data type
            Cmd.Parameters.Clear()
            For i = 0 To dt.Columns.Count - 1

                Dim Par = New MySqlParameter

                Par.ParameterName = dt.Columns(i).ColumnName
                ' SourceColumn lets the adapter fill this parameter from the column of the same
                ' name in each dt1 row.
                Par.SourceColumn = dt.Columns(i).ColumnName

                Select Case dt.Columns(i).DataType.ToString.ToUpper.Trim
                    Case "SYSTEM.INT32"
                        Par.MySqlDbType = MySqlDbType.Int32
                    Case "SYSTEM.DECIMAL"
                        Par.MySqlDbType = MySqlDbType.Decimal
                    Case "SYSTEM.DATETIME"
                        Par.MySqlDbType = MySqlDbType.DateTime
                    Case "SYSTEM.BOOLEAN"
                        Par.MySqlDbType = MySqlDbType.Bit
                    Case "SYSTEM.STRING"
                        Par.MySqlDbType = MySqlDbType.String
                    Case Else
                        Log("Error while reading table:" & table & "  : Unknown Column Type " & dt.Columns(i).DataType.ToString())
                End Select
                Cmd.Parameters.Add(Par)

            Next
            ' Save each row in the table
            For i = 0 To dt.Rows.Count - 1
                'Updates Status bar with the current cell
                LbStauts.Text = "Checking Record " & i + 1 & " of " & dt.Rows.Count
                Dim dr As DataRow = dt1.NewRow
                Dim drv = dt.Rows(i)
                For iCol = 0 To dt.Columns.Count - 1
                    If drv(iCol) Is DBNull.Value Then
                        ' The argument is a DataRow item passed ByRef, so Visual Basic writes the
                        ' default value back into the source row. A null decimal becomes 0 and a
                        ' null date becomes 1900-01-01, which also keeps the CDate check below
                        ' from failing.
                        ClearDBNulls(drv(iCol), dt.Columns(iCol).DataType.ToString.Trim.ToUpper)
                        Log("Null value detected.")
                    End If

                    'convert invalid or damaged dates to mysql dates
                    If dt.Columns(iCol).DataType.ToString.Trim.ToUpper = "SYSTEM.DATETIME" Then
                        ' An out-of-range date keeps its day, month and time but gets a new year
                        ' built from the last two digits of the old one: 00 to 10 map to 20xx, and
                        ' 11 to 99 map to 19xx. Example: year 205 formats as 0205 and gives 05, so
                        ' the new year is 2005; year 1850 becomes 1950.
                        If CDate(drv(iCol)) < New DateTime(1900, 1, 1) Or CDate(drv(iCol)) > Today.AddYears(10) Then
                            Dim dtOld As DateTime
                            dtOld = CDate(drv(iCol))
                            Dim year As String = dtOld.Year.ToString("0000")
                            Dim yearNew As Integer = Integer.Parse(year.ToString.Substring(year.ToString.Length - 2))
                            If yearNew <= 10 Then
                                year = 20 & yearNew.ToString("00")
                            Else
                                year = 19 & yearNew.ToString("00")
                            End If
                            Dim dtNew As New DateTime(CInt(year), dtOld.Month, dtOld.Day, dtOld.Hour, dtOld.Minute, dtOld.Second)
                            If Main.IsSupport = True Or Main.IsDev = True Or Main.IsEssj = True Then
                                'only privileged users can see these warning messages
                                Log("Invalid date detected : " & drv(iCol).ToString & ", date changed to : " & dtNew.ToString("M/d/yyyy"))
                            End If
                            drv(iCol) = dtNew

                        End If
                    End If
                    ' The possibly replaced value is copied into the new row, so dt1 carries the
                    ' cleaned data and dt keeps the same changes.
                    dr(iCol) = drv(iCol)
                Next 'iCol
                'add the row into the new table
                dt1.Rows.Add(dr)
                PbStatus.Value = i + 1
            Next
            ' Cancellation is honoured only here, after all rows are prepared; once Update starts,
            ' it runs to the end.
            If Not bw.CancellationPending Then
                LbStauts.Text = "Adding data into table : " & table
                Dim ds As New MySqlDataAdapter
                ds.InsertCommand = Cmd
                ' Batched updates need the command not to read results back into the row; with
                ' None, the adapter can group up to batchSize inserts per round trip.
                ds.InsertCommand.UpdatedRowSource = UpdateRowSource.None
                ds.UpdateBatchSize = batchSize
                OpenMySQLConnection()
                ds.Update(dt1)
            Else
                Return False
            End If
        Catch ex As Exception
            Log("Table" & table & ", Rec count : " & dt.Rows.Count.ToString)
            Log(ex.Message)
            Log(ex.StackTrace)
            Log(ex.Source)
            Return False
        Finally
            ' Runs on every exit from the Try, including the early returns for empty data and
            ' cancellation.
            CloseMySQLConnection()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Chooses a replacement value by full upper-case type name: 0 for integers and decimals,
    ''' 1900-01-01 for dates, False for booleans, and an empty string for strings and any other
    ''' type.
    ''' </summary>
    Private Sub ClearDBNulls(ByRef val As Object, ByVal sType As String)
        Select Case sType
            Case "SYSTEM.INT32"
                val = 0
            Case "SYSTEM.DECIMAL"
                val = 0
            Case "SYSTEM.DATETIME"
                val = New DateTime(1900, 1, 1)
            Case "SYSTEM.BOOLEAN"
                val = False
            Case "SYSTEM.STRING"
                val = ""
            Case Else
                val = ""
        End Select
    End Sub
    ''' <summary>
    ''' False locks the inputs for a run. True unlocks them and restores the default cursor; the
    ''' False branch leaves the cursor alone, because Run2 sets the wait cursor itself.
    ''' </summary>
    Private Sub SetControls(ByVal isEnabledForm As Boolean)
        If isEnabledForm Then
            BtRun.Enabled = True
            BtBrowse.Enabled = True
            TxFoxPath.Enabled = True
            TxtMySqlSchema.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Else
            BtRun.Enabled = False
            BtBrowse.Enabled = False
            TxFoxPath.Enabled = False
            TxtMySqlSchema.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Reads OLE DB column metadata for all tables in the folder and keeps the rows whose
    ''' TABLE_NAME matches TableName in any letter case. It produces one TABLESTRUCTURE row per
    ''' column, holding the name, the MySQL type, the length and the decimals. DATA_TYPE is compared
    ''' as text, so the cases list type names and numeric strings. Returns Nothing when there is no
    ''' FoxPro connection or no schema table.
    ''' </summary>
    Public Function GetTableStructure(ByVal TableName As String, ByVal FullFileName As String) As DataSet

        Dim MyReturnDs As New DataSet
        Dim MyDicRow As DataRow
        Dim RecName As String

        'Create the ReaderDs returntable
        MyReturnDs.Tables.Add()
        MyReturnDs.Tables(0).TableName = "TABLESTRUCTURE"

        'Add columns
        MyReturnDs.Tables(0).Columns.Add(New DataColumn("FIELDNAME", _
                                                 Type.GetType("System.String")))

        MyReturnDs.Tables(0).Columns.Add(New DataColumn("FIELDTYPE", _
                                                 Type.GetType("System.String")))

        MyReturnDs.Tables(0).Columns.Add(New DataColumn("FIELDLEN", _
                                                 Type.GetType("System.Decimal")))

        MyReturnDs.Tables(0).Columns.Add(New DataColumn("FIELDDEC", _
                                                 Type.GetType("System.Decimal")))

        MyReturnDs.Tables(0).Columns.Add(New DataColumn("STATUS", _
                                                 Type.GetType("System.String")))

        If Me.ConnFox Is Nothing Then Return Nothing

        OpenFoxProConnection()
        ' Passing Nothing as the restrictions returns the columns of every table, so the loop
        ' below selects the table.
        Dim MyStructTable As DataTable = ConnFox.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, Nothing)
        CloseFoxProConnection()
        If MyStructTable Is Nothing Then
            Return Nothing
        End If

        Dim i As Integer
        For i = 0 To MyStructTable.Rows.Count - 1

            If MyStructTable.Rows(i)("TABLE_NAME").ToString().ToUpper = TableName.ToUpper Then
                MyDicRow = MyReturnDs.Tables(0).NewRow()
                MyDicRow("FIELDNAME") = Trim(MyStructTable.Rows(i)("COLUMN_NAME").ToString().ToUpper)
                RecName = MyStructTable.Rows(i)("DATA_TYPE").ToString().ToUpper

                Select Case RecName

                    Case "CHAR", "129"
                        MyDicRow("FIELDTYPE") = "CHAR"
                        MyDicRow("FIELDLEN") = MyStructTable.Rows(i)("CHARACTER_MAXIMUM_LENGTH")
                        MyDicRow("FIELDDEC") = 0

                    Case "VARCHAR"
                        MyDicRow("FIELDTYPE") = "VARCHAR"
                        MyDicRow("FIELDLEN") = MyStructTable.Rows(i)("CHARACTER_MAXIMUM_LENGTH")
                        MyDicRow("FIELDDEC") = 0

                    Case "DATETIME", "DATE", "133", CInt(OleDbType.DBTimeStamp).ToString
                        MyDicRow("FIELDTYPE") = "DATE"
                        MyDicRow("FIELDLEN") = 0
                        MyDicRow("FIELDDEC") = 0

                    Case "DOUBLE", "FLOAT", "DECIMAL", "131"
                        MyDicRow("FIELDTYPE") = "DECIMAL"
                        ' With a positive scale, the length and decimals become the precision and
                        ' scale, so precision 10 with scale 2 later gives DECIMAL(10,2); otherwise
                        ' decimals are stored as 0.
                        If CInt(MyStructTable.Rows(i)("NUMERIC_SCALE")) > 0 Then
                            MyDicRow("FIELDLEN") = CInt(MyStructTable.Rows(i)("NUMERIC_PRECISION"))
                            MyDicRow("FIELDDEC") = MyStructTable.Rows(i)("NUMERIC_SCALE")
                        Else
                            MyDicRow("FIELDLEN") = MyStructTable.Rows(i)("NUMERIC_PRECISION")
                            MyDicRow("FIELDDEC") = 0
                        End If

                    Case "INT", "3"
                        MyDicRow("FIELDTYPE") = "INT"
                        MyDicRow("FIELDLEN") = MyStructTable.Rows(i)("NUMERIC_PRECISION")
                        MyDicRow("FIELDDEC") = 0

                    Case "BIT", "11"
                        MyDicRow("FIELDTYPE") = "BIT"
                        MyDicRow("FIELDLEN") = 1
                        MyDicRow("FIELDDEC") = 0

                    Case "TINYINT"
                        MyDicRow("FIELDTYPE") = "TINYINT"
                        MyDicRow("FIELDLEN") = 1
                        MyDicRow("FIELDDEC") = 0


                    ' Columns of any other type are reported through Main.mse and left out of the
                    ' structure, so the MySQL table is created without them.
                    Case Else
                        Main.mse("Er427:" & RecName.ToString())
                        Continue For

                End Select ' end of case rec.name
                MyReturnDs.Tables(0).Rows.Add(MyDicRow)
            End If
        Next

        GetTableStructure = MyReturnDs

    End Function
    ''' <summary>
    ''' Builds the command, then runs it on ConnMySQL, opening and closing the connection around it.
    ''' Only MySqlException is caught; it is reported through Main.ShowError with the SQL text and
    ''' turned into False.
    ''' </summary>
    Private Function CreateEmptyTable(ByVal sql As String, ByVal TableName As String) As Boolean
        Dim Cmd As MySqlCommand = Nothing
        Try
            Cmd = New MySqlCommand(sql, ConnMySQL)
        Catch ex As MySqlException
            Main.ShowError("Bad command for Table: " & TableName & vbCr & vbCr & ex.ToString)
            Return False
        End Try

        Try
            OpenMySQLConnection()

            Cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Main.ShowError("Cannot create Table: " & TableName & " -- " & Cmd.CommandText.Trim & vbCr & vbCr & ex.ToString)
            Return False
        Finally
            CloseMySQLConnection()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' For each structure row, adds the column to an existing table with ALTER TABLE, then fills it
    ''' with a default for its type through an UPDATE. Stops at the first failed statement, and
    ''' returns False early when Main.IsCloseMELVENIABegin is set. The statements run through
    ''' ExecExclusively on ConnMySQL as it stands.
    ''' </summary>
    Private Function ModiStruTable(ByVal TableName As String, ByVal dtCurStruct As DataTable) As Boolean

        Dim SqlSyntax As String = ""
        Dim MyRowsCnt As Integer = dtCurStruct.Rows.Count

        Dim i As Integer
        Dim fldName As String
        Dim fldType As String
        Dim fldLen As Integer
        Dim fldDec As Integer
        Dim NotEmpty As String
        Dim isExcSuss As Boolean = True

        For i = 0 To MyRowsCnt - 1
            Dim MyLocDic_IsNewField As Boolean = True

            fldName = CStr(dtCurStruct.Rows(i)("FIELDNAME")).Trim
            fldType = CStr(dtCurStruct.Rows(i)("FIELDTYPE")).Trim
            fldLen = CInt(dtCurStruct.Rows(i)("FIELDLEN"))
            fldDec = CInt(dtCurStruct.Rows(i)("FIELDDEC"))

            ' Uses the same type-to-syntax rule as GenerateCreateMySQLTableScript, wrapped in
            ' ALTER TABLE ... ADD COLUMN.
            If fldType = "DECIMAL" Or fldType = "N" Or fldType = "131" Then
                SqlSyntax = "alter table " & TableName & " add column " & fldName & " " & fldType & "(" & Trim(fldLen.ToString) & "," & Trim(fldDec.ToString) & ") NULL"
            ElseIf fldType = "DATE" Or fldType = "DATETIME" Or fldType = "TIMESTAMP" Or fldType = "TIME" Then
                SqlSyntax = "alter table " & TableName & " add column " & fldName & " " & fldType & " NULL"
            Else
                SqlSyntax = "alter table " & TableName & " add column " & fldName & " " & fldType & "(" & Trim(fldLen.ToString) & ") NULL"
            End If


            If MyLocDic_IsNewField = True Then

                isExcSuss = ExecExclusively(SqlSyntax, TableName)
                If Main.IsCloseMELVENIABegin Then Return False

                If isExcSuss Then

                    NotEmpty = ""

                    ' A type with no matching case leaves NotEmpty empty.
                    Select Case fldType
                        Case "DECIMAL"
                            NotEmpty = "0"

                        Case "VARCHAR"
                            NotEmpty = "''"

                        Case "CHAR"
                            NotEmpty = "''"

                        Case "BIT", "TINYINT"
                            NotEmpty = "0"

                        Case "DATE"
                            NotEmpty = "'1899-12-30'"

                        Case "DATETIME"
                            NotEmpty = """"""

                        Case "TIME"
                            NotEmpty = """"""

                        Case "TIMESTAMP"
                            NotEmpty = """"""

                        Case "INT"
                            NotEmpty = "0"

                    End Select

                    SqlSyntax = "update " & TableName & " set " & fldName & " = " & NotEmpty

                    isExcSuss = ExecExclusively(SqlSyntax, TableName)
                    If Main.IsCloseMELVENIABegin Then Return False

                    If isExcSuss = True Then
                        If Main.IsCloseMELVENIABegin Then Return False
                    End If

                End If
            End If

            If Not isExcSuss Then Exit For

        Next

        Return isExcSuss
    End Function

    ''' <summary>
    ''' Turns TABLESTRUCTURE rows into one CREATE TABLE statement in which each column is nullable.
    ''' Decimal types get (length,decimals), date and time types get no size, and any other type
    ''' gets (length). Example: CODE CHAR 5 and AMOUNT DECIMAL 10,2 in table CUST give "CREATE TABLE
    ''' CUST(CODE CHAR(5) NULL ,AMOUNT DECIMAL(10,2) NULL )".
    ''' </summary>
    Private Function GenerateCreateMySQLTableScript(ByVal TableName As String, ByVal dtCurStruct As DataTable) As String

        Dim MyRowsCnt As Integer = dtCurStruct.Rows.Count
        Dim Syntax As New StringBuilder
        Syntax.Append("CREATE TABLE " & TableName & "(")

        Dim i As Integer
        Dim fldName As String
        Dim fldType As String
        Dim fldLen As Integer
        Dim fldDec As Integer

        For i = 0 To MyRowsCnt - 1

            fldName = CStr(dtCurStruct.Rows(i)("FIELDNAME")).Trim
            fldType = CStr(dtCurStruct.Rows(i)("FIELDTYPE")).Trim
            fldLen = CInt(dtCurStruct.Rows(i)("FIELDLEN"))
            fldDec = CInt(dtCurStruct.Rows(i)("FIELDDEC"))

            If fldType = "DECIMAL" Or fldType = "N" Or fldType = "131" Then
                Syntax.Append(fldName & " " & fldType & "(" & Trim(fldLen.ToString) & "," & Trim(fldDec.ToString) & ") NULL ")
            ElseIf fldType = "DATE" Or fldType = "DATETIME" Or fldType = "TIMESTAMP" Or fldType = "TIME" Then
                Syntax.Append(fldName & " " & fldType & " NULL ")
            Else
                Syntax.Append(fldName & " " & fldType & "(" & Trim(fldLen.ToString) & ") NULL ")
            End If

            ' The last column closes the parenthesis; each earlier column is followed by a comma.
            If i = dtCurStruct.Rows.Count - 1 Then
                Syntax.Append(")")
            Else
                Syntax.Append(",")
            End If

        Next

        GenerateCreateMySQLTableScript = Syntax.ToString

    End Function

    ''' <summary>
    ''' Runs one statement on ConnMySQL without opening it, so the caller must leave the connection
    ''' open. On a MySqlException it closes the connection, ignoring any error from that, reports
    ''' the statement and exception through Main.mse, and returns False.
    ''' </summary>
    Private Function ExecExclusively(ByRef text As String, ByVal TableName As String) As Boolean
        Dim ReturnValue As Boolean

        Dim ConTblEc As MySqlConnection = ConnMySQL


        Dim sqlCom As New MySqlCommand(text, ConTblEc)

        Try

            sqlCom.ExecuteNonQuery()
            ReturnValue = True

        Catch MyEx As MySqlException
            ReturnValue = False
            Try
                ConTblEc.Close()
            Catch e As Exception
            End Try
            Main.mse("Er576:" & text & vbCr & vbCr & MyEx.ToString)
        End Try
        ExecExclusively = ReturnValue

    End Function
#End Region ' data actions

    ''' <summary>
    ''' Invoke blocks the worker thread until Run2 returns on the UI thread, so IsBusy stays True
    ''' for the whole migration.
    ''' </summary>
    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        Me.Invoke(New MethodInvoker(AddressOf Run2))
    End Sub

    ''' <summary>
    ''' Raises the cancel flag when the form is closing, so Run2's loops stop at their next check.
    ''' </summary>
    Private Sub FrMigrate_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Not bw.CancellationPending Then
            bw.CancelAsync()
            Me.Close()
        End If
    End Sub

End Class
