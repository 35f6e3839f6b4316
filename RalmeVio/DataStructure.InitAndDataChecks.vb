' Builds the expected table structure, reads the database's table list and then checks and repairs
' the data of one table at a time. The constructor runs Init, which must succeed before the
' per-table checks that use dsTablesList and the expected structure. CheckDataOneTable is the
' entry point for a single row of dsTablesList: it writes progress into that row's STATUS column
' and runs SQL clean-ups. It then runs three checks in a fixed order and stops at the first one
' that fails. The default-data check merges each table's default rows (from _GetDefaultData) into
' the live table, keying them by CODE or NAME. Public flags such as IsBillTypeCodeNew are shared
' with other parts of the class and steer which repairs run.
Imports MySql.Data.MySqlClient
Partial Public Class DataStructure
    Implements IDisposable
    ''' <summary>
    ''' Public switch that callers can set; nothing in this file reads it.
    ''' </summary>
    Public IsFullCheckData As Boolean = False
    Dim SC_NEW As String = ".NEW."
    Dim SC_OLD As String = ".OLD."
    Dim SC_OK As String = ".OK."
    Dim SC_BADLEN As String = ".BADLEN."
    Dim SC_BADTYPE As String = ".BADTYPE."

    ''' <summary>
    ''' The ST_ texts are the values written into the STATUS column of dsTablesList, so the reindex
    ''' form shows each table's progress and outcome.
    ''' </summary>
    Dim ST_CHECKING As String = "Checking..."
    Dim ST_NEWFILE As String = "New Table"
    Dim ST_FILELOCKED As String = "Table is locked or corrupted"
    Dim ST_OK As String = "OK"
    Dim ST_OLDSTRU As String = "Old Structure"
    Dim ST_MODISTRU As String = "Make changes in table..."
    Dim ST_ERRCREATEFILE As String = "Error: Table was not created!"
    Dim ST_ERRMODIFILE As String = "Error: Table was not changed!"
    Dim ST_ERRPACKTABLE As String = "Error: Cannot Pack Table!"
    Dim ST_ERRCHECKDATA As String = "Error: Invalid Data in Table!"
    Dim ST_ERRCHECKFIELDSDATA As String = "Error: Invalid Data in record!"
    Dim ST_CHECKDATA As String = "Checking data..."
    ''' <summary>
    ''' Set only by the constructor, and only when Init returns True; a failed Init leaves it False
    ''' without raising an error.
    ''' </summary>
    Dim IsLoaded As Boolean = False

    Public ISCLAIMSRENDPROV As Boolean = False
    Public ClaimChange140 As Boolean = False
    Public NewTerIndCols As Boolean = False
    ''' <summary>
    ''' Together with IsBillTypeNameNew, this makes _CheckDefDataOneTable insert every default bill
    ''' type. Both flags are also set when BILLTYPES is empty and are cleared after the inserts.
    ''' </summary>
    Public IsBillTypeCodeNew As Boolean = False
    Public IsBillTypeNameNew As Boolean = False
    Public Box11Branches As Boolean = False
    Public IsBox11New As Boolean = False
    Public IsPatResp As Boolean = False
    Public IsNeedMoveDataPatients As Boolean = False
    Public IsNeedFillEmptyReferring As Boolean = False

    Public Sub New()
        If Init() Then
            IsLoaded = True
        End If

    End Sub
    ''' <summary>
    ''' Order matters: _CreateTablesStructure fills the expected schema and GetDataBaseTables fills
    ''' dtDbTables, and the log line below reads both. On either failure it returns False at once
    ''' and skips the log. oTables is replaced on every call, so calling Init again discards earlier
    ''' entries.
    ''' </summary>
    Public Function Init() As Boolean
        oTables = New Hashtable
        If Not _CreateTablesStructure() Then
            Return False
        End If

        If Not GetDataBaseTables() Then
            Return False
        End If
        ' Logs the expected column count (the rows of the first structure table) against the
        ' number of tables found in the database.
        ReindexLog("EXPECTED-SCHEMA " &
                   "source=Progs\DataStructure.vb::_CreateTablesStructure database=" & Main.DbName &
                   " expectedColumns=" & TablesStructure.Tables(0).Rows.Count.ToString() &
                   " databaseTables=" & dtDbTables.Rows.Count.ToString())
        Return True
    End Function

    ''' <summary>
    ''' CurRowIndex indexes the rows of dsTablesList.Tables(0); lo is passed on for form refreshes.
    ''' It returns False at the first failing stage, leaving that stage's error text in STATUS. A
    ''' failure skips the CloseConnection call made on success.
    ''' </summary>
    Public Function CheckDataOneTable(ByVal CurRowIndex As Integer, ByVal lo As Object) As Boolean
        dsTablesList.Tables(0).Rows(CurRowIndex).Item("STATUS") = ST_CHECKDATA
        RefreshReindexForm(lo)
        Dim TableName As String = CStr(dsTablesList.Tables(0).Rows(CurRowIndex).Item("TABLENAME")).Trim.ToUpper
        ' Converts the checked table to the MyISAM engine before any data is touched.
        Main.DM.Execute("ALTER TABLE " & TableName & " ENGINE = MyISAM;")

        ' These SERVTP clean-ups run whichever table is being checked. In each group of equal NAME
        ' only the highest ID survives; for example, IDs 3 and 7 both named 'X' leave only 7. The
        ' inner SELECT is wrapped in a derived table because MySQL will not let a DELETE read its
        ' own target table in a plain subquery.
        Main.DM.Execute("DELETE FROM SERVTP WHERE ID NOT IN (SELECT * FROM (SELECT MAX(N.ID) FROM SERVTP N GROUP BY N.NAME) X)")
        Main.DM.Execute("update servtp set code = 'H' where upper(trim(code)) = 'H_'") ' Fields change
        ' After 'H_' codes become 'H', rows are deduplicated again by trimmed, upper-cased code,
        ' with NULL counted as empty. So 'h ' and 'H' collide, and the higher ID is kept.
        Main.DM.Execute("DELETE FROM SERVTP WHERE ID NOT IN (SELECT * FROM (SELECT MAX(N.ID) FROM SERVTP N GROUP BY UPPER(TRIM(IFNULL(N.CODE,'')))) X)")
        ' Rows with negative IDs are removed from every checked table.
        Main.DM.Execute("DELETE FROM " & TableName & " WHERE ID < 0")

        If TableName = "PAYTYPE" Then
            FixDuplicatePayTypes()
        End If

        If TableName = "STATES" Then
            FixDuplicateStates()
        End If

        Dim ReIndex As New ReIndex
        ' _CheckIdInOneTable returns True for any name, so this stage always passes and moves on
        ' to the default-data check.
        If Not _CheckIdInOneTable(TableName) Then
            ReindexLog("CHECKDATA-STAGE table=" & TableName & " stage=CheckId success=False")
            dsTablesList.Tables(0).Rows(CurRowIndex).Item("STATUS") = ST_ERRCHECKDATA
            Main.mse("Er572:" & TableName)
            Return False
        End If
        ReindexLog("CHECKDATA-STAGE table=" & TableName & " stage=CheckId success=True")
        ' The default-data check has to run before the field check, so that seeded rows are
        ' present when the field values are validated.
        If Not _CheckDefDataOneTable(TableName, lo) Then
            ReindexLog("CHECKDATA-STAGE table=" & TableName & " stage=CheckDefaultData success=False")
            dsTablesList.Tables(0).Rows(CurRowIndex).Item("STATUS") = ST_ERRCHECKDATA
            Return False
        End If
        ReindexLog("CHECKDATA-STAGE table=" & TableName & " stage=CheckDefaultData success=True")
        If Not _CheckFieldsDataOneTable(TableName, lo) Then
            ReindexLog("CHECKDATA-STAGE table=" & TableName & " stage=CheckFieldsData success=False")
            dsTablesList.Tables(0).Rows(CurRowIndex).Item("STATUS") = ST_ERRCHECKFIELDSDATA
            Return False
        End If
        ReindexLog("CHECKDATA-STAGE table=" & TableName & " stage=CheckFieldsData success=True")
        dsTablesList.Tables(0).Rows(CurRowIndex).Item("STATUS") = ST_OK
        Main.DM.CloseConnection()
        Return True
    End Function

    ''' <summary>
    ''' Normalizes the name and reports success for any table.
    ''' </summary>
    Private Function _CheckIdInOneTable(ByVal TableName As String) As Boolean
        TableName = TableName.Trim.ToUpper
        Return True
    End Function

    ''' <summary>
    ''' Merges the default rows of TableName into the live table. It returns True when there are no
    ''' defaults. SERVTP is handed to CheckTable_SERVTP_DefaultData, and its result is returned.
    ''' </summary>
    Private Function _CheckDefDataOneTable(ByVal TableName As String, ByVal lo As Object) As Boolean
        TableName = TableName.Trim.ToUpper
        Dim ds As DataSet
        Dim oldDs As DataSet = _GetDefaultData(TableName, lo)
        If oldDs.Tables(0).Rows.Count = 0 Then
            oldDs.Dispose()
            oldDs = Nothing
            Return True
        End If

        If TableName = "SERVTP" Then
            Dim TempTerminateIndicator As Boolean = CheckTable_SERVTP_DefaultData(oldDs)
            oldDs.Dispose()
            oldDs = Nothing
            Return TempTerminateIndicator
        End If

        ds = New DataSet
        Dim ad As New MySqlDataAdapter
        Dim cmdsl As New MySqlCommand("select * from " & TableName, Main.DM.GetConnection)
        Dim ColType As Integer
        ' The first default row decides how rows are matched in the Case Else branch: a blank CODE
        ' means ColType 1 (match by NAME), anything else means 2 (match by CODE). For example,
        ' CODE "  " trims to "" and gives 1.
        If Trim(oldDs.Tables(0).Rows(0).Item("CODE").ToString) = "" Then
            ColType = 1
        Else
            ColType = 2
        End If

        ' Called for every table that reaches this point, not only ADMTYPES.
        UpdateAdmissionTypes(Nothing)


        ad.SelectCommand = cmdsl
        ad.Fill(ds, TableName)
        Dim i, r As Integer
        Dim PrKeys(1) As DataColumn
        r = oldDs.Tables(0).Rows.Count
        Dim NewRow As DataRow
        Dim FoundedRow As DataRow
        Dim NId As Integer
        Dim Code As String
        Dim Name As String
        Dim needCheck As Boolean = True
        ' DIAGNOS gets its defaults only while the table is empty; once it holds any row, no
        ' merging is done.
        If TableName = "DIAGNOS" AndAlso ds.Tables(0).Rows.Count > 0 Then needCheck = False
        If needCheck Then
            Select Case TableName
                Case "ADMTYPES"
                    PrKeys(0) = ds.Tables(0).Columns("CODE")
                    Try
                        ' Setting a primary key throws when the loaded rows hold duplicate or null
                        ' values in the key column. On that failure, blank-code rows are deleted
                        ' before returning False.
                        ds.Tables(0).PrimaryKey = PrKeys
                    Catch ex As Exception
                        Main.DM.Execute("DELETE FROM ADMTYPES WHERE TRIM(CODE) = ''")
                        Main.tr("Er590, Table:" & TableName & vbCr & ex.ToString)
                        Return False
                    End Try

                    ' Only codes missing from the table are inserted; existing ADMTYPES rows keep
                    ' their names. The row comes from NewRow but is never added to ds; it only
                    ' supplies values for the insert command. A failed insert is reported, and the
                    ' loop goes on.
                    For i = 0 To r - 1
                        Code = Trim(oldDs.Tables(0).Rows(i).Item("CODE").ToString)
                        Name = Trim(oldDs.Tables(0).Rows(i).Item("NAME").ToString)
                        FoundedRow = ds.Tables(0).Rows.Find(Code)
                        If FoundedRow Is Nothing Then
                            NId = Main.PK.GetNewId
                            NewRow = ds.Tables(0).NewRow
                            NewRow.Item("ID") = NId
                            NewRow.Item("CODE") = Code
                            NewRow.Item("NAME") = Name
                            Try
                                With GetInsertCommand(TableName, NewRow, NId, Main.DM.GetConnection)
                                    .ExecuteNonQuery()
                                    .Dispose()
                                End With
                            Catch
                                Main.mse("Er560")
                            End Try
                        End If
                    Next
                Case "PATINS"
                    ' Fix for created duplicate PATINS rows
                    Main.DM.Execute("UPDATE PATINS SET CODE = '01' WHERE UPPER(TRIM(NAME)) = 'SPOUSE'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = '19' WHERE UPPER(TRIM(NAME)) = 'CHILD'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = 'G8' WHERE UPPER(TRIM(NAME)) = 'OTHER'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = '18' WHERE UPPER(TRIM(NAME)) = 'SELF'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = '20' WHERE UPPER(TRIM(NAME)) = 'EMPLOYEE'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = '21' WHERE UPPER(TRIM(NAME)) = 'UNKNOWN'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = '39' WHERE UPPER(TRIM(NAME)) = 'ORGAN DONOR'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = '40' WHERE UPPER(TRIM(NAME)) = 'CADAVER DONOR'")
                    Main.DM.Execute("UPDATE PATINS SET CODE = '53' WHERE UPPER(TRIM(NAME)) = 'LIFE PARTNER'")

                    Main.DM.Execute("DELETE FROM PATINS WHERE TRIM(CODE) = ''")
                    ds.Tables(0).Clear()
                    ad.Fill(ds, TableName)

                    PrKeys(0) = ds.Tables(0).Columns("CODE")
                    Try
                        ds.Tables(0).PrimaryKey = PrKeys
                    Catch ex As Exception
                        Main.tr("Er591, Table:" & TableName & vbCr & ex.ToString)
                        Return False
                    End Try

                    Dim drNewIns As DataRow
                    For i = 0 To r - 1
                        Code = Trim(oldDs.Tables(0).Rows(i).Item("CODE").ToString)
                        Name = Trim(oldDs.Tables(0).Rows(i).Item("NAME").ToString)
                        FoundedRow = ds.Tables(0).Rows.Find(Code)
                        ' Missing codes are saved through Main.DM.PatIns. Existing rows are
                        ' overwritten with the default CODE and NAME, and a failed update aborts
                        ' with False.
                        If FoundedRow Is Nothing Then
                            drNewIns = Main.DM.PatIns.GetNewRow()
                            drNewIns.Item("CODE") = Code
                            drNewIns.Item("NAME") = Name
                            Main.DM.PatIns.SaveRow(drNewIns)
                        Else

                            Try
                                NId = FoundedRow("ID")
                                FoundedRow("CODE") = Code
                                FoundedRow("NAME") = Name
                                With GetUpdateCommand(TableName, FoundedRow, NId, Main.DM.GetConnection)
                                    .ExecuteNonQuery()
                                    .Dispose()
                                End With
                            Catch ex As Exception
                                Main.tr("Er439: " & ex.Message.ToString.Trim)
                                Return False
                            End Try
                        End If

                    Next
                Case "BILLTYPES"
                    'This case was added for the support when PCE-EDI was not supported anymore, and we need to give ability to insert new bill types for different PCEs
                    If ds.Tables(0).Rows.Count = 0 Then
                        IsBillTypeCodeNew = True
                        IsBillTypeNameNew = True
                    End If
                    If IsBillTypeCodeNew And IsBillTypeNameNew Then
                        PrKeys(0) = ds.Tables(0).Columns("NAME")
                        Try
                            ds.Tables(0).PrimaryKey = PrKeys
                        Catch ex As Exception
                            Main.tr("Er590, Table:" & TableName & vbCr & ex.ToString)
                            Return False
                        End Try

                        For i = 0 To r - 1
                            Code = Trim(oldDs.Tables(0).Rows(i).Item("CODE").ToString)
                            Name = Trim(oldDs.Tables(0).Rows(i).Item("NAME").ToString)
                            NId = Main.PK.GetNewId
                            NewRow = ds.Tables(0).NewRow
                            NewRow.Item("ID") = NId
                            NewRow.Item("CODE") = Code
                            NewRow.Item("NAME") = Name
                            Try
                                With GetInsertCommand(TableName, NewRow, NId, Main.DM.GetConnection)
                                    .ExecuteNonQuery()
                                    .Dispose()
                                End With
                            Catch
                                Main.mse("Er560")
                            End Try
                        Next

                        ' Clearing the flags stops later calls from inserting the same bill types
                        ' again.
                        IsBillTypeCodeNew = False
                        IsBillTypeNameNew = False
                    End If

                ' These tables have their defaults loaded but never merged.
                Case "PATNOTES", "PROCCODE", "REPPAR", "REPSET", "PAYNADJDETAILS", "UBCODESQUALIFIER"

                Case Else

                    If ColType = 1 Then
                        PrKeys(0) = ds.Tables(0).Columns("NAME")
                        Try
                            ds.Tables(0).PrimaryKey = PrKeys
                        Catch ex As Exception
                            Main.tr("Er590, Table:" & TableName & vbCr & ex.ToString)
                            Return False
                        End Try

                        ' When matching by NAME, only missing names are inserted and existing rows
                        ' are left unchanged.
                        For i = 0 To r - 1
                            Name = Trim(oldDs.Tables(0).Rows(i).Item("NAME").ToString)
                            FoundedRow = ds.Tables(0).Rows.Find(Name)
                            If FoundedRow Is Nothing Then
                                NId = Main.PK.GetNewId
                                NewRow = ds.Tables(0).NewRow
                                NewRow.Item("ID") = NId
                                NewRow.Item("NAME") = Name
                                Try
                                    With GetInsertCommand(TableName, NewRow, NId, Main.DM.GetConnection)
                                        .ExecuteNonQuery()
                                        .Dispose()
                                    End With
                                Catch
                                    Main.mse("Er560")
                                End Try
                            End If
                        Next
                    Else

                        PrKeys(0) = ds.Tables(0).Columns("CODE")
                        Try
                            ds.Tables(0).PrimaryKey = PrKeys
                        Catch ex As Exception
                            Main.tr("Er591, Table:" & TableName & vbCr & ex.ToString)
                            Return False
                        End Try

                        ' When matching by CODE, missing codes are inserted and existing rows get
                        ' the default NAME. The insert here has no Try, so an insert error goes to
                        ' the caller instead of being reported and skipped.
                        For i = 0 To r - 1
                            Code = Trim(oldDs.Tables(0).Rows(i).Item("CODE").ToString)
                            Name = Trim(oldDs.Tables(0).Rows(i).Item("NAME").ToString)
                            FoundedRow = ds.Tables(0).Rows.Find(Code)
                            If FoundedRow Is Nothing Then
                                NId = Main.PK.GetNewId
                                NewRow = ds.Tables(0).NewRow
                                NewRow.Item("ID") = NId
                                NewRow.Item("CODE") = Code
                                NewRow.Item("NAME") = Name
                                'Fix for invalid ISHSPDTMND value in especial for SPENAUTP and SERVNCT (CR-09-015 wich was implemented on release 5.8.7)
                                If TableName.Equals("SERVPL") Then
                                    ' Each new SERVPL row is inserted with ISHSPDTMND set to
                                    ' False.
                                    NewRow.Item("ISHSPDTMND") = False
                                End If
                                With GetInsertCommand(TableName, NewRow, NId, Main.DM.GetConnection)
                                    .ExecuteNonQuery()
                                    .Dispose()
                                End With
                            Else

                                Try
                                    NId = FoundedRow.Item("ID")
                                    FoundedRow.Item("CODE") = Code
                                    FoundedRow.Item("NAME") = Name

                                    With GetUpdateCommand(TableName, FoundedRow, NId, Main.DM.GetConnection)
                                        .ExecuteNonQuery()
                                        .Dispose()
                                    End With
                                Catch ex As Exception
                                    Main.tr("Er440: " & ex.Message.ToString.Trim)
                                    Return False
                                End Try
                            End If

                        Next
                    End If
            End Select
        End If

        ' This clean-up is reached only on success; the early returns above leave these objects
        ' undisposed.
        oldDs.Dispose()
        oldDs = Nothing
        ds.Dispose()
        ds = Nothing
        ad.Dispose()
        ad = Nothing
        cmdsl = Nothing

        Return True

    End Function

End Class
