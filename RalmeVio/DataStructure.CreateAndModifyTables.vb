' Creates missing tables and brings existing tables in line with their expected column layout on a
' MySQL server. _CreateEmptyTable sends three table names to fixed CREATE TABLE IF NOT EXISTS
' builders and creates any other table with a single placeholder column. _ModiStruTable reads the
' actual structure and compares it with the expected one. It raises BeforeStructureChanged with
' the planned changes, then issues one ALTER TABLE per differing column through ExecExclusively,
' filling each newly added column with a default wherever it is NULL. Every statement runs on its
' own short-lived connection, and the loop stops at the first failed statement or once
' IsCloseMELVENIABegin is set.
Imports MySql.Data.MySqlClient

Partial Public Class DataStructure
   Implements IDisposable

   Private Function _CreateEmptyTable(ByVal TableName As String) As Boolean
      Dim DatCreate As MySqlCommand = Nothing

      ' Names are matched after Trim and ToUpper, so " scheduleSlotTypes" is routed too; these
      ' special tables get their complete layout at once instead of a placeholder column.
      If TableName.Trim.ToUpper = "SCHEDULESLOTTYPES" Then
         Return EnsureScheduleSlotTypesTable()
      End If

      ' Either claim-response name creates both tables, because EnsureClaimResponseTables always
      ' attempts the pair.
      If TableName.Trim.ToUpper = "CLAIMRESPONSEIMPORTS" OrElse TableName.Trim.ToUpper = "CLAIMRESPONSEEVENTS" Then
         Return EnsureClaimResponseTables()
      End If

      If TableName.Trim.ToUpper = "DATABASEIDENTITY" Then
         Return EnsureDatabaseIdentityTable()
      End If

      'Create empty table
      Try
         ' MySQL rejects a table with no columns, so the generic path creates one placeholder
         ' CHAR(10) column; unlike the checks above, TableName is used here exactly as passed,
         ' untrimmed.
         DatCreate = New MySqlCommand("create table " & TableName & " ( _TEMPFLD CHAR(10) NOT NULL )", DM.GetConnection())
      Catch msqle As MySqlException
         tr("Bad command for Table:" & TableName & vbCr & vbCr & msqle.ToString())
         Return False
      End Try
      Try
         ' A failure either building or running the command returns False, with the table name and
         ' exception text passed to tr.
         DatCreate.ExecuteNonQuery()
      Catch msqle As MySqlException
         tr("Cannot create Table:" & TableName & vbCr & vbCr & msqle.ToString())
         Return False
      End Try

      Return True
   End Function

   ''' <summary>
   ''' IF NOT EXISTS makes the call repeatable: an existing DATABASEIDENTITY keeps its rows and
   ''' columns, and the result is whatever DM.Execute returns.
   ''' </summary>
   Private Function EnsureDatabaseIdentityTable() As Boolean
      Return DM.Execute("CREATE TABLE IF NOT EXISTS DATABASEIDENTITY (" &
                        "ID INT NOT NULL, " &
                        "DATABASEGUID VARCHAR(36) NOT NULL DEFAULT '', " &
                        "DATABASETYPE VARCHAR(20) NOT NULL DEFAULT 'PRACTICE', " &
                        "DISPLAYNAME VARCHAR(100) NOT NULL DEFAULT '', " &
                        "MASTERANCHORDATE DATE NULL, " &
                        "LASTREBASERESETDATE DATE NULL, " &
                        "CREATEDAT DATETIME NULL, " &
                        "CREATEDBYAPPVERSION VARCHAR(30) NOT NULL DEFAULT '', " &
                        "SECURITYCUSTOMIZED TINYINT NULL DEFAULT NULL, " &
                        "PRIMARY KEY (ID))")
   End Function

   ''' <summary>
   ''' The import table is created first; if that statement fails, the event table is not attempted.
   ''' The unique key on FILEHASH allows at most one import row per non-NULL hash.
   ''' </summary>
   Private Function EnsureClaimResponseTables() As Boolean
      If Not DM.Execute("CREATE TABLE IF NOT EXISTS CLAIMRESPONSEIMPORTS (" &
                        "ID INT NOT NULL AUTO_INCREMENT, " &
                        "IMPORTEDFILENAME VARCHAR(255) NULL, " &
                        "FILEHASH VARCHAR(64) NULL, " &
                        "CLAIMSPARSED INT NULL, " &
                        "REJECTEDCLAIMS INT NULL, " &
                        "UNMATCHEDCLAIMS INT NULL, " &
                        "CREATEDAT DATETIME NULL, " &
                        "PRIMARY KEY (ID), " &
                        "UNIQUE KEY UX_CLAIMRESPONSEIMPORTS_HASH (FILEHASH))") Then
         Return False
      End If

      ' Unlike the import table, FILEHASH is only a plain index here, so many events can share one
      ' file hash; the STATUS, ISRESOLVED index covers lookups of open events.
      If Not DM.Execute("CREATE TABLE IF NOT EXISTS CLAIMRESPONSEEVENTS (" &
                        "ID INT NOT NULL AUTO_INCREMENT, " &
                        "IDCLAIMINTERNAL INT NULL, " &
                        "IDPATIENT INT NULL, " &
                        "CLAIMID VARCHAR(50) NULL, " &
                        "PATIENTACCOUNTNUMBER VARCHAR(75) NULL, " &
                        "PATIENTNAME VARCHAR(150) NULL, " &
                        "AMOUNT DECIMAL(12,2) NULL, " &
                        "PRACTICEID VARCHAR(50) NULL, " &
                        "TAXID VARCHAR(50) NULL, " &
                        "PAYERID VARCHAR(50) NULL, " &
                        "PAYERNAME VARCHAR(150) NULL, " &
                        "PAYERPROCESSDATE DATETIME NULL, " &
                        "PAYERREFERENCEID VARCHAR(100) NULL, " &
                        "STATUS VARCHAR(25) NULL, " &
                        "SOURCETYPE VARCHAR(25) NULL, " &
                        "RESPONSETEXT TEXT NULL, " &
                        "CLEANREASON TEXT NULL, " &
                        "FILEID VARCHAR(50) NULL, " &
                        "IMPORTEDFILENAME VARCHAR(255) NULL, " &
                        "FILEHASH VARCHAR(64) NULL, " &
                        "DATERECEIVED DATETIME NULL, " &
                        "ISMATCHED TINYINT NULL, " &
                        "ISRESOLVED TINYINT NULL, " &
                        "RESOLVEDDATE DATETIME NULL, " &
                        "CREATEDAT DATETIME NULL, " &
                        "RESOLUTIONSTATUS VARCHAR(25) NULL, " &
                        "RESOLUTIONNOTE VARCHAR(255) NULL, " &
                        "REBUILTDATE DATETIME NULL, " &
                        "PRIMARY KEY (ID), " &
                        "KEY IX_CLAIMRESPONSEEVENTS_OPEN (STATUS, ISRESOLVED), " &
                        "KEY IX_CLAIMRESPONSEEVENTS_HASH (FILEHASH))") Then
         Return False
      End If

      Return True
   End Function

   ''' <summary>
   ''' Compares the table with its expected layout, then adds, drops or alters columns one statement
   ''' at a time. Returns False when the structure cannot be read, when a statement fails, or when
   ''' IsCloseMELVENIABegin is set; the remaining columns are then left as they are.
   ''' </summary>
   Private Function _ModiStruTable(ByVal TableName As String, ByVal IsNewTable As Boolean, ByVal lo As Object) As Boolean
      Dim reIndexer As New ReIndex
      Dim Results As String

      Dim TableStructure As System.Data.DataSet
      Dim NewTableStructure As System.Data.DataSet
      Dim Sql As String
      Dim FldName As String
      Dim Columns As Integer
      Dim I As Integer
      Dim Stat As String
      Dim FldType As String
      Dim FldLen As Integer
      Dim FldDec As Integer
      Dim Exec As Boolean
      Dim HadOk As Boolean
      Dim AppliedDdlCount As Integer
      Dim SkippedDifferenceCount As Integer
      Dim ScsDetails As New StructureChangeDetails

      ' Nothing is compared, planned or changed when the actual structure cannot be read.
      TableStructure = GetTableStructure(TableName)
      If TableStructure Is Nothing Then
         Return False
      End If

      NewTableStructure = _GetNewTableStructure(TableName)
      ' The expected structure's first table holds one row per column with STATUS, FIELDNAME,
      ' FIELDTYPE, FIELDLEN and FIELDDEC; both loops below walk those rows in the same order.
      Results = _CompareStructures(TableStructure, NewTableStructure)
      ReindexLog("APPLY-COMPARE table=" & TableName & " status=" & Results & " applyConnection=" & GetReindexConnectionInfo() & " actualColumns=" & GetStructureColumnCount(TableStructure).ToString & " expectedColumns=" & GetStructureColumnCount(NewTableStructure).ToString & " " & GetStructureDiagnostic(NewTableStructure))

      Sql = ""
      ' Exec starts True, so a table with no differences, or one whose differences are all
      ' skipped, returns True.
      Exec = True
      AppliedDdlCount = 0
      SkippedDifferenceCount = 0

      'Loop thru each column in NewTableStructure and build a list of all the columns
      'that are new, that need to be modified, and that are to be removed.  Do this for only those
      'that are NOT ok.
      If IsNewTable Then
         ' A new table adds a CreateTable entry with an empty name, so the change events fire for
         ' it even when no column differs.
         ScsDetails.Add("", StructureChangeOperation.CreateTable)
      End If
      Columns = NewTableStructure.Tables(0).Rows.Count
      ' First pass only plans: it fills ScsDetails and sets flags, and no SQL runs until the
      ' second loop.
      For I = 0 To Columns - 1
         Stat = CType(NewTableStructure.Tables(0).Rows(I)("STATUS"), String).Trim()
         FldName = CType(NewTableStructure.Tables(0).Rows(I)("FIELDNAME"), String).Trim()

         Select Case Stat
            Case SC_NEW
               ScsDetails.Add(FldName, StructureChangeOperation.AddColumn)
               ' These flags are set during planning, before any ALTER runs, so they mark columns
               ' found missing at compare time even if adding them later fails.
               Select Case TableName
                  Case "CLAIMS"
                     Select Case FldName
                        Case "IDRENDPROV"
                           ISCLAIMSRENDPROV = True
                        Case "IDSVPROV"
                           'This new column is a signal that the 1.040 Клиентская база must be transferred to 1.203
                           ClaimChange140 = True
                        Case "ISTERBILL"
                           NewTerIndCols = True
                        Case "ISPATRESP" 'ADDED 5/6/2016
                           IsPatResp = True
                     End Select
                  Case "BILLTYPES"
                     Select Case FldName
                        Case "CODE" 'ADDED 5/6/2016
                           IsBillTypeCodeNew = True
                        Case "NAME" 'ADDED 5/6/2016
                           IsBillTypeNameNew = True
                     End Select
                  Case "INSUR"
                     Select Case FldName
                        Case "ABCD11BLNK"
                           Box11Branches = True
                        Case "IS11BLANK"
                           IsBox11New = True
                     End Select
               End Select
            Case SC_OLD
               ScsDetails.Add(FldName, StructureChangeOperation.DropColumn)
            Case SC_BADLEN
               ScsDetails.Add(FldName, StructureChangeOperation.AlterColumn)
            Case SC_BADTYPE
               ScsDetails.Add(FldName, StructureChangeOperation.AlterColumn)
            Case SC_OK
               'do nothing
         End Select
         ' The planning pass covers the first half of the progress range: with 11 rows, I = 10
         ' reports 5 of 10.
         RefreshReindexProgress(lo, I \ 2, Columns - 1)
      Next
      ' Subscribers see the full plan once, before the first statement changes the table.
      If ScsDetails.getCount > 0 Then
         RaiseEvent BeforeStructureChanged(TableName, ScsDetails)
      End If

      For I = 0 To Columns - 1
         Dim doExec As Boolean
         Dim fldDefaultValue As String
         doExec = True
         Stat = CType(NewTableStructure.Tables(0).Rows(I)("STATUS"), String).Trim()
         FldName = CType(NewTableStructure.Tables(0).Rows(I)("FIELDNAME"), String).Trim()
         FldType = CType(NewTableStructure.Tables(0).Rows(I)("FIELDTYPE"), String).Trim()
         FldLen = CType(NewTableStructure.Tables(0).Rows(I)("FIELDLEN"), Integer)
         FldDec = CType(NewTableStructure.Tables(0).Rows(I)("FIELDDEC"), Integer)
         ' Worked lengths for type N: length 5, decimals 0 becomes 4; length 10, decimals 2
         ' becomes 8; length 10, decimals 3 becomes 7, then the special case sets 9.
         If FldType = "N" Then 'VFP Decimals must be adjusted to MySql in order to account for decimal
            If FldDec = 0 Then   'and negative sign.
               FldLen = FldLen - 1
            Else
               FldLen = FldLen - FldDec
               If FldLen = 7 And FldDec = 3 Then FldLen = 9
            End If
         End If

         Select Case Stat
            Case SC_NEW
               ' DECIMAL takes precision and scale, date, time and TEXT types take no size, and
               ' all others take the length, so VARCHAR of 40 gives "alter table T add column F
               ' VARCHAR(40) NULL"; every added or changed column allows NULL.
               If FldType = "DECIMAL" Then
                  Sql = "alter table " & TableName & " add column " & FldName & " " & FldType & "(" & Trim(FldLen.ToString) & "," & Trim(FldDec.ToString) & ") NULL"
               ElseIf FldType = "DATE" Or FldType = "DATETIME" Or FldType = "TIMESTAMP" Or FldType = "TIME" Or FldType = "TEXT" Then
                  Sql = "alter table " & TableName & " add column " & FldName & " " & FldType & " NULL"

               Else 'not DECIMAL, DATE, TEXT, or TIMESTAMP
                  Sql = "alter table " & TableName & " add column " & FldName & " " & FldType & "(" & Trim(FldLen.ToString) & ") NULL"
               End If
            Case SC_OLD
               Sql = "alter table " & TableName & " drop column " & FldName
            Case SC_BADLEN
               If FldType = "DECIMAL" Then
                  ' Bad length and bad type build the same CHANGE COLUMN statement, restating the
                  ' column's full type under its unchanged name.
                  Sql = "alter table " & TableName & " change column " & FldName & " " & FldName & " " & FldType & "(" & Trim(FldLen.ToString) & "," & Trim(FldDec.ToString) & ") NULL"
               ElseIf FldType = "DATE" Or FldType = "DATETIME" Or FldType = "TIMESTAMP" Or FldType = "TIME" Or FldType = "TEXT" Then
                  Sql = "alter table " & TableName & " change column " & FldName & " " & FldName & " " & FldType & " NULL"

               Else 'not DECIMAL, DATE, TEXT, or TIMESTAMP
                  Sql = "alter table " & TableName & " change column " & FldName & " " & FldName & " " & FldType & "(" & Trim(FldLen.ToString) & ") NULL"
               End If
            Case SC_BADTYPE
               If FldType = "DECIMAL" Then
                  Sql = "alter table " & TableName & " change column " & FldName & " " & FldName & " " & FldType & "(" & Trim(FldLen.ToString) & "," & Trim(FldDec.ToString) & ") NULL"
               ElseIf FldType = "DATE" Or FldType = "DATETIME" Or FldType = "TIMESTAMP" Or FldType = "TIME" Or FldType = "TEXT" Then
                  Sql = "alter table " & TableName & " change column " & FldName & " " & FldName & " " & FldType & " NULL"

               Else 'not DECIMAL, DATE, TEXT, or TIMESTAMP
                  Sql = "alter table " & TableName & " change column " & FldName & " " & FldName & " " & FldType & "(" & Trim(FldLen.ToString) & ") NULL"
               End If
            Case SC_OK
               doExec = False
            ' An unrecognised status runs nothing and is counted below as a skipped difference.
            Case Else
               doExec = False
               ms("Er399:" & Stat)
         End Select

         ' Matching columns are not counted; only real differences that produced no statement are.
         If Not doExec AndAlso Stat <> SC_OK Then
            SkippedDifferenceCount += 1
            ReindexLog("DDL-SKIP table=" & TableName & " column=" & FldName & " status=" & Stat & " reason=no ALTER branch executed")
         End If

         If doExec Then
            AppliedDdlCount += 1

            ' The structure is re-read before and after each statement purely for the log, which
            ' costs two extra reads per change.
            ReindexLog("COLUMN-BEFORE-ALTER table=" & TableName & " database=" & DbName & " columns=" & GetStructureColumnSnapshot(GetTableStructure(TableName)))
            ReindexLog("DDL-START table=" & TableName & " column=" & FldName & " status=" & Stat & " connection=" & GetReindexConnectionInfo() & " sql=" & Sql)

            ' ExecExclusively reports an existing column (MySQL error 1060) as success, so
            ' re-adding a column already present does not stop the loop.
            Exec = ExecExclusively(Sql)

            ReindexLog("DDL-END table=" & TableName & " column=" & FldName & " status=" & Stat & " success=" & Exec.ToString)
            ReindexLog("COLUMN-AFTER-ALTER table=" & TableName & " database=" & DbName & " columns=" & GetStructureColumnSnapshot(GetTableStructure(TableName)))
            ReindexLog("IMMEDIATE-RECHECK table=" & TableName & " afterColumn=" & FldName & " result=" & GetImmediateRecheckStatus(TableName))

            ' Checked after every statement; returning here skips the remaining columns,
            ' AfterStructureChanged and the final progress update.
            If IsCloseMELVENIABegin Then Return False
            ' The fill runs only after a successful add, so altered or dropped columns never get a
            ' blanket update.
            If Exec AndAlso Stat = SC_NEW Then
               'The next two database calls create
               'a default value for a new field and insert that default
               'value into the database.  This is important because it
               'is necessary at times to do a blanket update on a
               'new column and it is also important to make sure
               'that NULLS are not entered into this field.

               fldDefaultValue = ""

               Select Case FldType
                  Case "DECIMAL"
                     fldDefaultValue = "0"
                  Case "VARCHAR", "CHAR"
                     fldDefaultValue = "''"
                  Case "BIT", "TINYINT"
                     fldDefaultValue = "0"
                  Case "DATE"
                     fldDefaultValue = "'1899-12-30'"
                  Case "DATETIME"
                     fldDefaultValue = "'1899-12-30 00:00:00'"
                  Case "TIME"
                     fldDefaultValue = "'00:00:00'"
                  Case "TIMESTAMP"
                     fldDefaultValue = "NULL"
                  Case "INT"
                     fldDefaultValue = "0"
                  Case "TEXT"
                     fldDefaultValue = Chr(39) & Chr(39)
               End Select

               FldName.ToUpper.Trim()

               ' Only rows that are still NULL are set, so a new column holds its
               ' default value instead of NULL and existing values are kept.
               Sql = "update " & TableName & " set " & FldName & " = " & fldDefaultValue & " where " & FldName & " is null"

               ReindexLog("DEFAULT-START table=" & TableName & " column=" & FldName & " sql=" & Sql)
               ' A failed fill sets Exec to False, which stops the loop below exactly as a failed
               ' ALTER does.
               Exec = ExecExclusively(Sql)
               ReindexLog("DEFAULT-END table=" & TableName & " column=" & FldName & " success=" & Exec.ToString)

               If IsCloseMELVENIABegin Then Return False

               If Exec AndAlso IsCloseMELVENIABegin Then Return False
            End If
         End If

         ' Stopping at the first failure leaves all later columns unchanged, and the method then
         ' returns False.
         If Not Exec Then
            Exit For
         End If

         ' The second pass reports the upper half: with 11 rows, I = 10 reports 5 + 5 = 10 of 10.
         RefreshReindexProgress(lo, (Columns - 1) \ 2 + I \ 2, Columns - 1)

      Next

      ' Logged when the comparison found differences but every one of them was skipped.
      If Results <> ST_OK AndAlso AppliedDdlCount = 0 Then
         ReindexLog("APPLY-NO-DDL table=" & TableName & " status=" & Results & " skippedDifferences=" & SkippedDifferenceCount.ToString & " reason=differences detected but no ALTER TABLE command was executed")
      End If

      RefreshReindexProgress(lo, 100, 100)

      ' Only the outcome of the last statement run is checked, so the event is withheld whenever
      ' the loop ended on a failure.
      If ScsDetails.getCount > 0 And Exec = True Then
         RaiseEvent AfterStructureChanged(TableName, ScsDetails)
      End If

      Return Exec
   End Function
   ''' <summary>
   ''' DM.CloseConnection is called first, then the statement runs on a fresh connection built from
   ''' the Db settings. The result is False if opening fails or on any MySQL error other than 1060;
   ''' text is only read.
   ''' </summary>
   Public Function ExecExclusively(ByRef text As String) As Boolean
      DM.CloseConnection()
      Dim cmdSql As MySqlCommand
      Dim exec As Boolean
      ExecExclusively = True

      ' The connection string allows 20 seconds to connect and 240 seconds per command, which
      ' gives long ALTER TABLE statements on large tables room to finish.
      Dim con As New MySqlConnection("server=" & DbServer & ";user id=" & DbUserId & ";password=" & DbPassWord & ";database=" & DbName & ";pooling=" & DbPooling & ";port=" & DbPort & ";Connection Timeout=20;default command timeout=240;")

      ReindexLog("EXEC-CONNECTION sql=" & text & " connection=" & GetReindexConnectionInfo())

      Try
         con.Open()
         ReindexLog("EXEC-CONNECTION-OPEN success=True database=" & con.Database)
      Catch ex As System.Exception
         ReindexLog("EXEC-CONNECTION-OPEN success=False connection=" & GetReindexConnectionInfo() & " exception=" & ex.ToString)
         mse("Er488")
         Return False
      End Try
      cmdSql = New MySqlCommand(text, con)

      Try
         cmdSql.ExecuteNonQuery()
         exec = True
         ReindexLog("EXEC-SQL-SUCCESS sql=" & text & " database=" & con.Database)
      Catch msqle As MySqlException
         exec = False
         ReindexLog("EXEC-SQL-EXCEPTION sql=" & text & " database=" & con.Database & " number=" & msqle.Number.ToString & " exception=" & msqle.ToString)
         ' Error 1060 means the column already exists, so an add that was already applied counts
         ' as done.
         If msqle.Number = 1060 Then
            ReindexLog("EXEC-SQL-DUPLICATE-COLUMN-TREATED-AS-SUCCESS sql=" & text & " database=" & con.Database)
            Try
               con.Close()
            Catch
            End Try
            Return True
         Else
            Try
               con.Close()
            Catch
            End Try
            mse("Er576:" & text & vbCr & vbCr & msqle.ToString)
            Return exec
         End If
      End Try

      ' Errors while closing are ignored on every path, so they never change the result already
      ' decided.
      Try
         con.Close()
      Catch
      End Try
      Return exec
   End Function

End Class
