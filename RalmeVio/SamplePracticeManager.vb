' Creates and maintains a separate MySQL schema, allmedsample, that holds an empty sample practice
' next to the normal allmeddata schema. Creation makes the schema, runs the base dump script into
' it, applies structure changes by briefly pointing Main.DbName, Main.DM and Main.DS at the new
' schema, adds the schedule slot tables, and writes one SAMPLE identity row. It then verifies the
' identity, the required tables, and that the schema has no transactional rows. Preparing an
' existing sample first loads and checks its identity, then migrates it, marks its first run
' complete and rewrites the identity with the same GUID. Both public operations save Main's
' database fields on entry, restore them in Finally, and report the outcome through a result
' object instead of throwing.
Imports System.IO
Imports MySql.Data.MySqlClient

Friend Module SamplePracticeManager
    ''' <summary>
    ''' Fixed name used by every schema-bound step; nothing in this module takes the sample schema
    ''' name from outside.
    ''' </summary>
    Private Const TargetSchema As String = "allmedsample"
    Private Const NormalPracticeSchema As String = "allmeddata"
    ''' <summary>
    ''' 64 * 1024 * 1024 = 67,108,864 bytes for the first import attempt; the retry constant doubles
    ''' this to 134,217,728 bytes.
    ''' </summary>
    Private Const SampleImportPacketBytes As Integer = 64 * 1024 * 1024
    Private Const SampleImportRetryPacketBytes As Integer = SampleImportPacketBytes * 2

#Region " Public operation report types "
    ''' <summary>
    ''' Counts start at -1 so a report can tell a step that was never reached from a real zero.
    ''' CreatedAt keeps its default unless a non-null CREATEDAT is read back from the identity row.
    ''' </summary>
    Friend Class CreationResult
        Friend Success As Boolean = False
        Friend Message As String = ""
        Friend TargetSchema As String = ""
        Friend DatabaseGuid As String = ""
        Friend DatabaseType As String = ""
        Friend DisplayName As String = ""
        Friend CreatedAt As Date = #12/30/1899#
        Friend CleanupPerformed As Boolean = False
        Friend CleanupMessage As String = ""
        Friend RalmeVioDataBeforeCount As Integer = -1
        Friend RalmeVioDataAfterCount As Integer = -1
        Friend SampleTableCount As Integer = -1
        Friend TransactionalRecordCount As Integer = -1
    End Class

    ''' <summary>
    ''' The Before/After pairs are captured around the migration. The FirstRunCompleted values come
    ''' from GetFirstRunCompletedValue, so each one is "MISSING_SYSINFO", "MISSING_COLUMN", "" or
    ''' the stored column value.
    ''' </summary>
    Friend Class PrepareResult
        Friend Success As Boolean = False
        Friend Message As String = ""
        Friend TargetSchema As String = ""
        Friend DatabaseGuid As String = ""
        Friend DatabaseType As String = ""
        Friend DisplayName As String = ""
        Friend TableCountBefore As Integer = -1
        Friend TableCountAfter As Integer = -1
        Friend RalmeVioDataTableCountBefore As Integer = -1
        Friend RalmeVioDataTableCountAfter As Integer = -1
        Friend TransactionalRecordCount As Integer = -1
        Friend FirstRunCompletedBefore As String = ""
        Friend FirstRunCompletedAfter As String = ""
    End Class
#End Region

#Region " Public operations "
    ''' <summary>
    ''' Returns instead of throwing: any failure becomes Result.Message. The step order matters
    ''' because structure changes run on the tables the dump created, and identity and table checks
    ''' run only after everything has been written.
    ''' </summary>
    Friend Function CreateEmptySamplePractice() As CreationResult
        Dim Result As New CreationResult
        Result.TargetSchema = TargetSchema

        ' Saved so both ApplyStructureChecks and the Finally block can switch Main back to the
        ' caller's database after it has pointed at allmedsample.
        Dim OriginalDbName As String = Main.DbName
        Dim OriginalDM As DataManager = Main.DM
        Dim OriginalDS As DataStructure = Main.DS
        ' Set to True only after CreateSchema succeeds. An existing schema rejected at the check
        ' below therefore never reaches the cleanup path that drops it.
        Dim SchemaCreated As Boolean = False

        Try
            ValidateFixedTarget()
            ' Compared with the after count further down, to show that building the sample left
            ' the allmeddata table set unchanged.
            Result.RalmeVioDataBeforeCount = GetTableCount(NormalPracticeSchema)

            If SchemaExists(TargetSchema) Then
                Throw New InvalidOperationException("The allmedsample schema already exists. It was not overwritten.")
            End If

            ' Creates the schema and then imports the base dump into it.
            CreateSchema()
            SchemaCreated = True
            ' The dump fills the empty schema, ApplyStructureChecks migrates what the dump
            ' created, and the CREATE TABLE IF NOT EXISTS slot tables then add only the tables
            ' that are still missing.
            ImportBaseDump()
            ApplyStructureChecks(OriginalDbName, OriginalDM, OriginalDS)
            EnsureSampleScheduleSlotTables()
            ' Replaces any identity rows from the dump with one row that has a fresh GUID.
            ' VerifySampleIdentity reads it back and copies its values into Result.
            WriteSampleIdentity()
            VerifySampleIdentity(Result)
            VerifyEssentialTables()
            ' Any row in the listed tables fails creation. For example, a dump with 2 PATIENT1
            ' rows gives a count of 2, throws, and leads to the partial schema being dropped.
            Result.TransactionalRecordCount = GetTransactionalRecordCount(TargetSchema)
            If Result.TransactionalRecordCount <> 0 Then
                Throw New InvalidOperationException("The new Sample Practice contains transactional records.")
            End If

            Result.RalmeVioDataAfterCount = GetTableCount(NormalPracticeSchema)
            If Result.RalmeVioDataBeforeCount <> Result.RalmeVioDataAfterCount Then
                Throw New InvalidOperationException("allmeddata table count changed during Sample Practice creation.")
            End If

            Result.SampleTableCount = GetTableCount(TargetSchema)
            Result.Success = True
            Result.Message = "Empty Sample Practice was created successfully."
        Catch ex As Exception
            Result.Success = False
            Result.Message = ex.Message

            ' Cleanup runs only when this call created the schema and the active database at entry
            ' was not allmedsample. A cleanup failure is recorded in CleanupMessage instead of
            ' being thrown, so Message still holds the error that started it.
            If SchemaCreated AndAlso CanSafelyCleanupPartialSchema(OriginalDbName) Then
                Try
                    DropSchema(TargetSchema)
                    Result.CleanupPerformed = True
                    Result.CleanupMessage = "Partial allmedsample schema was removed because this operation created it and validation did not complete."
                Catch cleanupEx As Exception
                    Result.CleanupPerformed = False
                    Result.CleanupMessage = "Partial allmedsample schema was left in place; cleanup failed: " & cleanupEx.Message
                End Try
            End If
        Finally
            ' Runs on success and on failure. Clearing the pools means later connections are
            ' opened fresh instead of reusing pooled ones that were opened against the sample
            ' schema or under the import packet settings.
            RestoreApplicationDatabase(OriginalDbName, OriginalDM, OriginalDS)
            MySqlConnection.ClearAllPools()
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Migrates an allmedsample that already exists without dropping it on failure. The identity is
    ''' loaded and validated before any change, so a schema not marked SAMPLE with the expected
    ''' display name is never migrated, and its GUID is kept for restoring afterwards.
    ''' </summary>
    Friend Function PrepareExistingEmptySamplePractice() As PrepareResult
        Dim Result As New PrepareResult
        Result.TargetSchema = TargetSchema

        Dim OriginalDbName As String = Main.DbName
        Dim OriginalDM As DataManager = Main.DM
        Dim OriginalDS As DataStructure = Main.DS
        Dim ExpectedIdentity As SampleIdentity = Nothing

        Try
            ValidateFixedTarget()
            If Not SchemaExists(TargetSchema) Then
                Throw New InvalidOperationException("The allmedsample schema does not exist.")
            End If

            ExpectedIdentity = LoadSampleIdentity(TargetSchema)
            ValidateSampleIdentity(ExpectedIdentity)
            ' Checked after the identity load, so the user is told about a missing or bad identity
            ' first. A sample that is already active is refused before Main is switched.
            If String.Equals(OriginalDbName.Trim(), TargetSchema, StringComparison.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("Sample Practice migration cannot run while allmedsample is the active database.")
            End If

            Result.DatabaseGuid = ExpectedIdentity.DatabaseGuid
            Result.DatabaseType = ExpectedIdentity.DatabaseType
            Result.DisplayName = ExpectedIdentity.DisplayName
            Result.TableCountBefore = GetTableCount(TargetSchema)
            Result.RalmeVioDataTableCountBefore = GetTableCount(NormalPracticeSchema)
            Result.FirstRunCompletedBefore = GetFirstRunCompletedValue(TargetSchema)

            ' Points Main at allmedsample with both objects cleared, so the new DataManager and
            ' DataStructure below are built while Main.DbName names the sample schema.
            RestoreApplicationDatabase(TargetSchema, Nothing, Nothing)
            Main.DM = New DataManager()
            Main.DS = New DataStructure()
            If Main.DS Is Nothing Then
                Throw New InvalidOperationException("DataStructure did not load for allmedsample.")
            End If
            ' Fills any of Main.CN, Main.RM and Main.PK that is Nothing before the structure and
            ' index calls run.
            EnsureRuntimeHelpers()
            ' Both calls report failure as False. Each False is turned into an exception so it
            ' reaches the Catch block and the Finally restore.
            If Not Main.DS.ApplyStructureChangesWithoutUi() Then
                Throw New InvalidOperationException("DataStructure migration failed for allmedsample.")
            End If
            If Not Main.DS.EnsureIndexesWithoutUi() Then
                Throw New InvalidOperationException("Index preparation failed for allmedsample.")
            End If

            EnsureSampleScheduleSlotTables()
            ' Marks the first run complete, then rewrites the identity row with the saved GUID,
            ' because migration may have changed the identity table.
            EnsureSampleFirstRunComplete()
            RestoreSampleIdentity(ExpectedIdentity)
            VerifySampleIdentityAfterPrepare(ExpectedIdentity)

            ' All after-values are stored before the checks below, so a failed result still shows
            ' the counts that caused the failure.
            Result.TableCountAfter = GetTableCount(TargetSchema)
            Result.RalmeVioDataTableCountAfter = GetTableCount(NormalPracticeSchema)
            Result.TransactionalRecordCount = GetTransactionalRecordCount(TargetSchema)
            Result.FirstRunCompletedAfter = GetFirstRunCompletedValue(TargetSchema)
            If Result.TransactionalRecordCount <> 0 Then
                Throw New InvalidOperationException("Sample Practice contains transactional records after migration.")
            End If
            If Result.RalmeVioDataTableCountBefore <> Result.RalmeVioDataTableCountAfter Then
                Throw New InvalidOperationException("allmeddata table count changed during Sample Practice migration.")
            End If

            Result.Success = True
            Result.Message = "Existing Sample Practice was prepared successfully."
        Catch ex As Exception
            Result.Success = False
            Result.Message = ex.Message
        Finally
            RestoreApplicationDatabase(OriginalDbName, OriginalDM, OriginalDS)
            MySqlConnection.ClearAllPools()
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Read-only summary built from live queries and the dump file. It is not wrapped in Try, so a
    ''' connection failure reaches the caller. The insert count reads -1 when the dump file is
    ''' missing.
    ''' </summary>
    Friend Function BuildPreCreationReport() As String
        Dim Lines As New List(Of String)
        Lines.Add("Target schema: allmedsample")
        Lines.Add("allmedsample exists: " & SchemaExists(TargetSchema).ToString())
        ' Lists every schema whose lowercased name contains allmedsample or allmeddata, including
        ' those two names themselves.
        Lines.Add("confusing schemas: " & String.Join(", ", GetSimilarSchemas().ToArray()))
        Lines.Add("allmeddata table count: " & GetTableCount(NormalPracticeSchema).ToString())
        Lines.Add("Setup\allmeddata.med exists: " & File.Exists(GetBaseDumpPath()).ToString())
        Lines.Add("Setup\allmeddata.med transactional inserts: " & GetBaseDumpTransactionalInsertCount().ToString())
        Return String.Join(Environment.NewLine, Lines.ToArray())
    End Function
#End Region

#Region " Creation steps "
    ''' <summary>
    ''' Guards the constant target: it must not be blank, must not be the normal schema, and must
    ''' not equal the active database unless SamplePracticeGuard reports the active name as a
    ''' reserved sample name.
    ''' </summary>
    Private Sub ValidateFixedTarget()
        If TargetSchema.Trim().Length = 0 Then
            Throw New InvalidOperationException("Sample Practice target schema is blank.")
        End If

        If String.Equals(TargetSchema, NormalPracticeSchema, StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidOperationException("Sample Practice target cannot be allmeddata.")
        End If

        ' Main.DbName is trimmed for the comparison but passed untrimmed to the guard.
        If String.Equals(TargetSchema, Main.DbName.Trim(), StringComparison.OrdinalIgnoreCase) AndAlso _
           Not SamplePracticeGuard.IsReservedSampleSchemaName(Main.DbName) Then
            Throw New InvalidOperationException("Sample Practice target cannot equal the active practice database.")
        End If
    End Sub

    ''' <summary>
    ''' Requires exactly one identity row, and that row must have ID 1. Two rows fail the count
    ''' check. A single row with ID 2 passes the count but fails the ID 1 read. All four values are
    ''' trimmed.
    ''' </summary>
    Private Function LoadSampleIdentity(ByVal schemaName As String) As SampleIdentity
        Dim Identity As New SampleIdentity
        Using conn As New MySqlConnection(GetSchemaConnectionString(schemaName))
            conn.Open()

            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM DATABASEIDENTITY", conn)
                If CInt(cmd.ExecuteScalar()) <> 1 Then
                    Throw New InvalidOperationException("DATABASEIDENTITY must contain exactly one row.")
                End If
            End Using

            Using cmd As New MySqlCommand("SELECT DATABASEGUID,DATABASETYPE,DISPLAYNAME,CREATEDBYAPPVERSION FROM DATABASEIDENTITY WHERE ID=1", conn)
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    If Not reader.Read() Then
                        Throw New InvalidOperationException("DATABASEIDENTITY ID 1 is missing.")
                    End If
                    Identity.DatabaseGuid = reader("DATABASEGUID").ToString().Trim()
                    Identity.DatabaseType = reader("DATABASETYPE").ToString().Trim()
                    Identity.DisplayName = reader("DISPLAYNAME").ToString().Trim()
                    Identity.CreatedByAppVersion = reader("CREATEDBYAPPVERSION").ToString().Trim()
                End Using
            End Using
        End Using
        Return Identity
    End Function

    ''' <summary>
    ''' The GUID must parse, the type must be SAMPLE in any letter case, and the display name must
    ''' match "Sample Practice" exactly. For example, "sample practice" is rejected.
    ''' </summary>
    Private Sub ValidateSampleIdentity(ByVal identity As SampleIdentity)
        If identity Is Nothing Then
            Throw New InvalidOperationException("Sample identity is unavailable.")
        End If

        Dim ParsedGuid As Guid
        If Not Guid.TryParse(identity.DatabaseGuid, ParsedGuid) Then
            Throw New InvalidOperationException("Sample Practice DATABASEGUID is missing or invalid.")
        End If
        If Not String.Equals(identity.DatabaseType, "SAMPLE", StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidOperationException("Sample Practice identity is not marked SAMPLE.")
        End If
        If Not String.Equals(identity.DisplayName, "Sample Practice", StringComparison.Ordinal) Then
            Throw New InvalidOperationException("Sample Practice display name is invalid.")
        End If
    End Sub

    ''' <summary>
    ''' Creates only the objects that are Nothing and leaves existing instances in place.
    ''' </summary>
    Private Sub EnsureRuntimeHelpers()
        If Main.CN Is Nothing Then Main.CN = New Constants()
        If Main.RM Is Nothing Then Main.RM = New ResourceManager()
        If Main.PK Is Nothing Then Main.PK = New PrimaryKeys()
    End Sub

    ''' <summary>
    ''' Deletes every identity row and inserts ID 1 with the saved GUID. The stored app version is
    ''' kept unless it is blank, in which case the current short version is written. CREATEDAT is
    ''' reset to NOW().
    ''' </summary>
    Private Sub RestoreSampleIdentity(ByVal identity As SampleIdentity)
        Using conn As New MySqlConnection(GetSchemaConnectionString(TargetSchema))
            conn.Open()
            ExecuteNonQuery(conn, "DELETE FROM DATABASEIDENTITY")
            Using cmd As New MySqlCommand("INSERT INTO DATABASEIDENTITY (ID,DATABASEGUID,DATABASETYPE,DISPLAYNAME,MASTERANCHORDATE,LASTREBASERESETDATE,CREATEDAT,CREATEDBYAPPVERSION,SECURITYCUSTOMIZED) VALUES (1,@guid,@type,@display,NULL,NULL,NOW(),@version,0)", conn)
                cmd.Parameters.AddWithValue("@guid", identity.DatabaseGuid)
                cmd.Parameters.AddWithValue("@type", "SAMPLE")
                cmd.Parameters.AddWithValue("@display", "Sample Practice")
                cmd.Parameters.AddWithValue("@version", If(identity.CreatedByAppVersion.Trim().Length > 0, identity.CreatedByAppVersion, Main.pcFullVersionShort))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Re-reads the identity through the same checks as before the migration, and also requires the
    ''' GUID to match the saved one, compared without regard to case.
    ''' </summary>
    Private Sub VerifySampleIdentityAfterPrepare(ByVal expectedIdentity As SampleIdentity)
        Dim Identity As SampleIdentity = LoadSampleIdentity(TargetSchema)
        ValidateSampleIdentity(Identity)
        If Not String.Equals(Identity.DatabaseGuid, expectedIdentity.DatabaseGuid, StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidOperationException("Sample Practice DATABASEGUID changed during migration.")
        End If
    End Sub

    ''' <summary>
    ''' Throws if SYSINFO is absent. If the FIRSTRUNCOMPLETED column is missing, it is added with
    ''' default 0 before being set.
    ''' </summary>
    Private Sub EnsureSampleFirstRunComplete()
        If Not TableExists(TargetSchema, "SYSINFO") Then
            Throw New InvalidOperationException("SYSINFO is missing from allmedsample.")
        End If

        Using conn As New MySqlConnection(GetSchemaConnectionString(TargetSchema))
            conn.Open()
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA=@schema AND TABLE_NAME='sysinfo' AND COLUMN_NAME='FIRSTRUNCOMPLETED'", conn)
                cmd.Parameters.AddWithValue("@schema", TargetSchema)
                If CInt(cmd.ExecuteScalar()) = 0 Then
                    ExecuteNonQuery(conn, "ALTER TABLE SYSINFO ADD COLUMN FIRSTRUNCOMPLETED TINYINT NOT NULL DEFAULT 0")
                End If
            End Using
            ' This UPDATE has no WHERE clause, so every SYSINFO row is set to 1.
            ExecuteNonQuery(conn, "UPDATE SYSINFO SET FIRSTRUNCOMPLETED=1")
        End Using
    End Sub

    ''' <summary>
    ''' Returns a marker string instead of throwing when the table or column is missing. Only the
    ''' first SYSINFO row is read, and IFNULL turns a NULL into 0. An empty table makes
    ''' ExecuteScalar return Nothing, which gives "".
    ''' </summary>
    Friend Function GetFirstRunCompletedValue(ByVal schemaName As String) As String
        If Not TableExists(schemaName, "SYSINFO") Then
            Return "MISSING_SYSINFO"
        End If

        Using conn As New MySqlConnection(GetSchemaConnectionString(schemaName))
            conn.Open()
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA=@schema AND TABLE_NAME='sysinfo' AND COLUMN_NAME='FIRSTRUNCOMPLETED'", conn)
                cmd.Parameters.AddWithValue("@schema", schemaName)
                If CInt(cmd.ExecuteScalar()) = 0 Then
                    Return "MISSING_COLUMN"
                End If
            End Using
            Using cmd As New MySqlCommand("SELECT IFNULL(FIRSTRUNCOMPLETED,0) FROM SYSINFO LIMIT 1", conn)
                Dim Value As Object = cmd.ExecuteScalar()
                If Value Is Nothing OrElse IsDBNull(Value) Then
                    Return ""
                Else
                    Return Value.ToString().Trim()
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Uses a server-level connection because the schema does not exist yet. The name is wrapped in
    ''' backticks after QuoteIdentifier doubles any backticks inside it.
    ''' </summary>
    Private Sub CreateSchema()
        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            ExecuteNonQuery(conn, "CREATE DATABASE `" & QuoteIdentifier(TargetSchema) & "` CHARACTER SET latin1 COLLATE latin1_swedish_ci")
        End Using
    End Sub

    ''' <summary>
    ''' Tries the import at 64 MiB. Only a packet-size error triggers one retry at 128 MiB after the
    ''' pools are cleared; any other MySqlException, or a second failure, propagates to the caller.
    ''' </summary>
    Private Sub ImportBaseDump()
        Dim DumpPath As String = GetBaseDumpPath()
        If Not File.Exists(DumpPath) Then
            Throw New FileNotFoundException("Base dump was not found.", DumpPath)
        End If

        Try
            ImportBaseDumpWithPacketLimit(DumpPath, SampleImportPacketBytes)
        Catch ex As MySqlException
            If Not IsPacketTooLargeError(ex) Then
                Throw
            End If

            MySqlConnection.ClearAllPools()
            ImportBaseDumpWithPacketLimit(DumpPath, SampleImportRetryPacketBytes)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the global limit first and clears the pools, so the connection opened next is new and
    ''' starts under that global value. The session value is then set as well.
    ''' </summary>
    Private Sub ImportBaseDumpWithPacketLimit(ByVal dumpPath As String, ByVal packetBytes As Integer)
        SetImportPacketLimit(packetBytes)
        MySqlConnection.ClearAllPools()

        Using conn As New MySqlConnection(GetSchemaConnectionString(TargetSchema))
            conn.Open()
            TrySetSessionPacketLimit(conn, packetBytes)
            ' Reads the whole dump into memory and runs it as one MySqlScript on a connection
            ' bound to allmedsample.
            Dim Script As New MySqlScript(conn, File.ReadAllText(dumpPath))
            Script.Execute()
        End Using
    End Sub

    ''' <summary>
    ''' SET GLOBAL changes the limit server-wide and needs a suitably privileged account. A failure
    ''' here propagates out of the import attempt.
    ''' </summary>
    Private Sub SetImportPacketLimit(ByVal packetBytes As Integer)
        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            ExecuteNonQuery(conn, "SET GLOBAL max_allowed_packet=" & packetBytes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Any error is ignored, and the import then runs under whatever limit the session already has.
    ''' </summary>
    Private Sub TrySetSessionPacketLimit(ByVal conn As MySqlConnection, ByVal packetBytes As Integer)
        Try
            ExecuteNonQuery(conn, "SET SESSION max_allowed_packet=" & packetBytes.ToString())
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Treats error number 1153, or a message containing "max_allowed_packet" or "packet bigger" in
    ''' any letter case, as a packet-size failure.
    ''' </summary>
    Private Function IsPacketTooLargeError(ByVal ex As MySqlException) As Boolean
        If ex Is Nothing Then
            Return False
        End If

        If ex.Number = 1153 Then
            Return True
        End If

        Return ex.Message.IndexOf("max_allowed_packet", StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
               ex.Message.IndexOf("packet bigger", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Switches Main to allmedsample, applies structure changes, and switches back. If a step
    ''' throws, the switch back is left to the caller's Finally.
    ''' </summary>
    Private Sub ApplyStructureChecks(ByVal originalDbName As String, ByVal originalDM As DataManager, ByVal originalDS As DataStructure)
        RestoreApplicationDatabase(TargetSchema, Nothing, Nothing)
        Main.DM = New DataManager()
        Main.DS = New DataStructure()
        If Main.DS Is Nothing Then
            Throw New InvalidOperationException("DataStructure did not load for allmedsample.")
        End If
        If Not Main.DS.ApplyStructureChangesWithoutUi() Then
            Throw New InvalidOperationException("DataStructure migration failed for allmedsample.")
        End If
        RestoreApplicationDatabase(originalDbName, originalDM, originalDS)
    End Sub

    ''' <summary>
    ''' Generates a new GUID for each call, so every created sample gets its own identity.
    ''' </summary>
    Private Sub WriteSampleIdentity()
        Dim SampleGuid As String = Guid.NewGuid().ToString()

        Using conn As New MySqlConnection(GetSchemaConnectionString(TargetSchema))
            conn.Open()
            ExecuteNonQuery(conn, "DELETE FROM DATABASEIDENTITY")
            Using cmd As New MySqlCommand("INSERT INTO DATABASEIDENTITY (ID,DATABASEGUID,DATABASETYPE,DISPLAYNAME,MASTERANCHORDATE,LASTREBASERESETDATE,CREATEDAT,CREATEDBYAPPVERSION,SECURITYCUSTOMIZED) VALUES (1,@guid,@type,@display,NULL,NULL,NOW(),@version,0)", conn)
                cmd.Parameters.AddWithValue("@guid", SampleGuid)
                cmd.Parameters.AddWithValue("@type", "SAMPLE")
                cmd.Parameters.AddWithValue("@display", "Sample Practice")
                cmd.Parameters.AddWithValue("@version", Main.pcFullVersionShort)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Both statements are CREATE TABLE IF NOT EXISTS, so tables that already exist are left
    ''' unchanged. The unique key allows only one assignment per provider, date and time.
    ''' </summary>
    Private Sub EnsureSampleScheduleSlotTables()
        Using conn As New MySqlConnection(GetSchemaConnectionString(TargetSchema))
            conn.Open()
            ExecuteNonQuery(conn, "CREATE TABLE IF NOT EXISTS SCHEDULESLOTTYPES (ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,NAME VARCHAR(50) NOT NULL,COLORARGB INT NULL,ISACTIVE TINYINT(1) NOT NULL DEFAULT 1,SORTORDER INT NOT NULL DEFAULT 0) ENGINE=MyISAM DEFAULT CHARSET=latin1")
            ExecuteNonQuery(conn, "CREATE TABLE IF NOT EXISTS SCHEDULESLOTASSIGN (ID BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,PROVIDERID INT NOT NULL,SLOTDATE DATE NOT NULL,SLOTTIME TIME NOT NULL,SLOTTYPEID INT NOT NULL,CREATEDATE TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP,CREATEUSERID INT NULL,UNIQUE KEY UX_SCHEDULESLOTASSIGN (PROVIDERID, SLOTDATE, SLOTTIME),KEY IX_SCHEDULESLOTASSIGN_DATE_PROVIDER (SLOTDATE, PROVIDERID)) ENGINE=MyISAM DEFAULT CHARSET=latin1")
        End Using
    End Sub

    ''' <summary>
    ''' Reads rows ordered by ID. The first row must have ID 1 and pass the GUID, type and display
    ''' checks, and any second row fails the check. The Result fields are filled before the checks,
    ''' so a failed result still shows what was read.
    ''' </summary>
    Private Sub VerifySampleIdentity(ByVal result As CreationResult)
        Using conn As New MySqlConnection(GetSchemaConnectionString(TargetSchema))
            conn.Open()
            Using cmd As New MySqlCommand("SELECT ID,DATABASEGUID,DATABASETYPE,DISPLAYNAME,CREATEDAT FROM DATABASEIDENTITY ORDER BY ID", conn)
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    If Not reader.Read() Then
                        Throw New InvalidOperationException("DATABASEIDENTITY row was not created.")
                    End If
                    If CInt(reader("ID")) <> 1 Then
                        Throw New InvalidOperationException("DATABASEIDENTITY row has an invalid ID.")
                    End If
                    result.DatabaseGuid = reader("DATABASEGUID").ToString().Trim()
                    result.DatabaseType = reader("DATABASETYPE").ToString().Trim()
                    result.DisplayName = reader("DISPLAYNAME").ToString().Trim()
                    If Not IsDBNull(reader("CREATEDAT")) Then
                        result.CreatedAt = CDate(reader("CREATEDAT"))
                    End If

                    Dim ParsedGuid As Guid
                    If Not Guid.TryParse(result.DatabaseGuid, ParsedGuid) Then
                        Throw New InvalidOperationException("DATABASEIDENTITY contains an invalid GUID.")
                    End If
                    If Not String.Equals(result.DatabaseType, "SAMPLE", StringComparison.OrdinalIgnoreCase) Then
                        Throw New InvalidOperationException("DATABASEIDENTITY is not marked SAMPLE.")
                    End If
                    If result.DisplayName <> "Sample Practice" Then
                        Throw New InvalidOperationException("DATABASEIDENTITY display name is not Sample Practice.")
                    End If
                    If reader.Read() Then
                        Throw New InvalidOperationException("DATABASEIDENTITY has more than one row.")
                    End If
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Stops at the first missing table and names it in the error.
    ''' </summary>
    Private Sub VerifyEssentialTables()
        Dim EssentialTables() As String = {"SYSINFO", "USERS", "DATABASEIDENTITY", _
                                           "PATIENT1", "PATIENT2", "CLAIMS", "SCHEDPAT", _
                                           "SCHEDULESLOTTYPES", "SCHEDULESLOTASSIGN", "PAYNADJ"}
        For Each TableName As String In EssentialTables
            If Not TableExists(TargetSchema, TableName) Then
                Throw New InvalidOperationException("Required table is missing from allmedsample: " & TableName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sums COUNT(*) over each listed table that exists and skips missing tables. For example, 3
    ''' PATIENT1 rows plus 2 CLAIMS rows give 5. It uses a server connection with schema-qualified
    ''' names, so it works for any schema.
    ''' </summary>
    Friend Function GetTransactionalRecordCount(ByVal schemaName As String) As Integer
        Dim RecordCount As Integer = 0
        Dim TransactionalTables() As String = {"PATIENT1", "PATIENT2", "INSURDETAILS", "PRIORAUT", "CLAIMS", _
                                               "TRANSACT", "PAYNADJ", "PAYNADJDETAILS", "CLAIMRESPONSEIMPORTS", _
                                               "CLAIMRESPONSEEVENTS", "TODOLIST", "SCHEDPAT", "SCHEDPAT_DEL", _
                                               "SCHEDPAT_UPDATE", "SCHEDADJ", "SCHEDREC", _
                                               "SCHEDULESLOTASSIGN", "NOTES", "PATDOCS", "COPAY", "COPAYREFUND", "CHECKS"}

        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            For Each TableName As String In TransactionalTables
                ' TableExists opens its own connection, so each table adds one extra round trip.
                If TableExists(schemaName, TableName) Then
                    Using cmd As New MySqlCommand("SELECT COUNT(*) FROM `" & QuoteIdentifier(schemaName) & "`.`" & QuoteIdentifier(TableName) & "`", conn)
                        RecordCount += CInt(cmd.ExecuteScalar())
                    End Using
                End If
            Next
        End Using
        Return RecordCount
    End Function

    ''' <summary>
    ''' Compares SCHEMA_NAME with an equality test, so whether letter case matters depends on the
    ''' server's settings.
    ''' </summary>
    Friend Function SchemaExists(ByVal schemaName As String) As Boolean
        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.SCHEMATA WHERE SCHEMA_NAME=@schema", conn)
                cmd.Parameters.AddWithValue("@schema", schemaName)
                Return CInt(cmd.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Table names are compared in upper case, so "sysinfo" and "SYSINFO" both match. The schema
    ''' name is compared as given.
    ''' </summary>
    Private Function TableExists(ByVal schemaName As String, ByVal tableName As String) As Boolean
        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA=@schema AND UPPER(TABLE_NAME)=@table", conn)
                cmd.Parameters.AddWithValue("@schema", schemaName)
                cmd.Parameters.AddWithValue("@table", tableName.ToUpperInvariant())
                Return CInt(cmd.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts the entries in INFORMATION_SCHEMA.TABLES for the schema, which include views. A
    ''' schema that does not exist gives 0.
    ''' </summary>
    Private Function GetTableCount(ByVal schemaName As String) As Integer
        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA=@schema", conn)
                cmd.Parameters.AddWithValue("@schema", schemaName)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Private Function GetSimilarSchemas() As List(Of String)
        Dim Schemas As New List(Of String)
        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            Using cmd As New MySqlCommand("SELECT SCHEMA_NAME FROM INFORMATION_SCHEMA.SCHEMATA WHERE LOWER(SCHEMA_NAME) LIKE '%allmedsample%' OR LOWER(SCHEMA_NAME) LIKE '%allmeddata%' ORDER BY SCHEMA_NAME", conn)
                Using reader As MySqlDataReader = cmd.ExecuteReader()
                    Do While reader.Read()
                        Schemas.Add(reader("SCHEMA_NAME").ToString())
                    Loop
                End Using
            End Using
        End Using
        Return Schemas
    End Function

    ''' <summary>
    ''' Counts matches per line and per prefix. A multi-row INSERT written on one line adds 1, and a
    ''' line containing two prefixes adds 2. Returns -1 when the dump file is missing.
    ''' </summary>
    Private Function GetBaseDumpTransactionalInsertCount() As Integer
        Dim DumpPath As String = GetBaseDumpPath()
        If Not File.Exists(DumpPath) Then
            Return -1
        End If

        Dim InsertCount As Integer = 0
        Dim TransactionalTables() As String = {"INSERT INTO `patient1`", "INSERT INTO `patient2`", _
                                               "INSERT INTO `insurdetails`", "INSERT INTO `prioraut`", _
                                               "INSERT INTO `claims`", "INSERT INTO `transact`", _
                                               "INSERT INTO `paynadj`", "INSERT INTO `paynadjdetails`", _
                                               "INSERT INTO `claimresponseimports`", "INSERT INTO `claimresponseevents`", _
                                               "INSERT INTO `todolist`", "INSERT INTO `schedpat`", _
                                               "INSERT INTO `schedpat_del`", "INSERT INTO `schedpat_update`", _
                                               "INSERT INTO `schedadj`", "INSERT INTO `schedrec`", _
                                               "INSERT INTO `scheduleslotassign`", "INSERT INTO `notes`", _
                                               "INSERT INTO `patdocs`", "INSERT INTO `copay`", _
                                               "INSERT INTO `copayrefund`", "INSERT INTO `checks`"}
        Using Reader As New StreamReader(DumpPath)
            Do While Not Reader.EndOfStream
                Dim Line As String = Reader.ReadLine()
                For Each Prefix As String In TransactionalTables
                    If Line.IndexOf(Prefix, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        InsertCount += 1
                    End If
                Next
            Loop
        End Using
        Return InsertCount
    End Function

    ''' <summary>
    ''' Cleanup is allowed when the trimmed active database name at entry differs from allmedsample.
    ''' </summary>
    Private Function CanSafelyCleanupPartialSchema(ByVal originalDbName As String) As Boolean
        Return String.Equals(TargetSchema, TargetSchema, StringComparison.OrdinalIgnoreCase) AndAlso _
               Not String.Equals(originalDbName.Trim(), TargetSchema, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Called only from the creation failure path, after both the SchemaCreated and the cleanup
    ''' checks.
    ''' </summary>
    Private Sub DropSchema(ByVal schemaName As String)
        Using conn As New MySqlConnection(GetServerConnectionString())
            conn.Open()
            ExecuteNonQuery(conn, "DROP DATABASE `" & QuoteIdentifier(schemaName) & "`")
        End Using
    End Sub

    Private Sub ExecuteNonQuery(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Closes the current connection of Main.DM, ignoring any error, then replaces Main's three
    ''' fields, clears the guard and clears the pools. When Nothing is passed, Main.DM and Main.DS
    ''' stay Nothing until the caller assigns new objects.
    ''' </summary>
    Private Sub RestoreApplicationDatabase(ByVal databaseName As String, ByVal dataManager As DataManager, ByVal dataStructure As DataStructure)
        Try
            If Main.DM IsNot Nothing Then
                Main.DM.CloseConnection()
            End If
        Catch
        End Try

        Main.DbName = databaseName
        Main.DM = dataManager
        Main.DS = dataStructure
        SamplePracticeGuard.Clear()
        MySqlConnection.ClearAllPools()
    End Sub

    ''' <summary>
    ''' Has no database name, for statements that create, drop or query schemas from the server
    ''' level.
    ''' </summary>
    Private Function GetServerConnectionString() As String
        Return "server=" & Main.DbServer & ";user id=" & Main.DbUserId & ";password=" & Main.DbPassWord & ";pooling=" & Main.DbPooling & ";port=" & Main.DbPort & ";Connection Timeout=20;default command timeout=240;Convert Zero Datetime=True;"
    End Function

    ''' <summary>
    ''' Same settings plus database=, so unqualified table names refer to the given schema.
    ''' </summary>
    Private Function GetSchemaConnectionString(ByVal schemaName As String) As String
        Return "server=" & Main.DbServer & ";user id=" & Main.DbUserId & ";password=" & Main.DbPassWord & ";database=" & schemaName & ";pooling=" & Main.DbPooling & ";port=" & Main.DbPort & ";Connection Timeout=20;default command timeout=240;Convert Zero Datetime=True;"
    End Function

    ''' <summary>
    ''' Prefers the path under Main.ExePath and falls back to Application.StartupPath. The fallback
    ''' path is returned even if it does not exist, so callers check File.Exists.
    ''' </summary>
    Private Function GetBaseDumpPath() As String
        Dim SetupPath As String = Path.Combine(Main.ExePath, "Setup\allmeddata.med")
        If File.Exists(SetupPath) Then
            Return SetupPath
        End If
        Return Path.Combine(Application.StartupPath, "Setup\allmeddata.med")
    End Function

    ''' <summary>
    ''' Doubles backticks for use inside a backtick-quoted name. For example, a`b becomes a``b,
    ''' which callers wrap as `a``b`.
    ''' </summary>
    Private Function QuoteIdentifier(ByVal value As String) As String
        Return value.Replace("`", "``")
    End Function

    ''' <summary>
    ''' Holds the identity values read by LoadSampleIdentity, already trimmed, for validation and
    ''' later restoring.
    ''' </summary>
    Private Class SampleIdentity
        Friend DatabaseGuid As String = ""
        Friend DatabaseType As String = ""
        Friend DisplayName As String = ""
        Friend CreatedByAppVersion As String = ""
    End Class
#End Region

End Module
