''' <summary>
''' Decides whether the open database is a demonstration sample or a real practice, and gates
''' outbound actions on that verdict. RefreshCurrentDatabaseIdentity creates the DATABASEIDENTITY
''' table if needed and seeds a default practice row when the table is empty and the schema is not
''' the reserved sample name. It then loads the first row into CurrentIdentity, which the Is and Can
''' properties read together with the live schema name. The Assert functions and
''' GetCurrentDisplayName first call RefreshIfDatabaseChanged, so switching schemas resets the cache
''' before any check. CachedWasSample carries a sample verdict between refreshes of the same schema,
''' so a later failed load still falls back to sample.
''' </summary>
Module SamplePracticeGuard
    ''' <summary>
    ''' This schema name marks the sample database whatever its identity row says. It is compared
    ''' trimmed and case-insensitively.
    ''' </summary>
    Friend Const ReservedSampleSchema As String = "ALLMEDSAMPLE"
    Friend Const DatabaseTypePractice As String = "PRACTICE"
    Friend Const DatabaseTypeSample As String = "SAMPLE"

    ''' <summary>
    ''' Holds a snapshot of one DATABASEIDENTITY row. The defaults describe an unloaded practice
    ''' database, with IsLoaded False and each date set to the same fallback SafeDate returns.
    ''' </summary>
    Friend Class DatabaseIdentityInfo
        Friend DatabaseGuid As String = ""
        Friend DatabaseType As String = DatabaseTypePractice
        Friend DisplayName As String = ""
        Friend MasterAnchorDate As Date = New Date(1899, 12, 30)
        Friend LastRebaseResetDate As Date = New Date(1899, 12, 30)
        Friend CreatedAt As Date = New Date(1899, 12, 30)
        Friend CreatedByAppVersion As String = ""
        ''' <summary>
        ''' Defaults to True, matching the default LoadIdentityFromRow passes to SafeBoolean when
        ''' the column is null or missing.
        ''' </summary>
        Friend SecurityCustomized As Boolean = True
        Friend IsLoaded As Boolean = False
        Friend LoadError As String = ""
    End Class

    Private CurrentIdentity As New DatabaseIdentityInfo
    ''' <summary>
    ''' Holds the trimmed schema name at the last refresh, which RefreshIfDatabaseChanged compares
    ''' against the live name.
    ''' </summary>
    Private CachedDbName As String = ""
    ''' <summary>
    ''' Clear resets this, so it only carries a sample verdict across refreshes of the same schema,
    ''' such as the one MarkSecurityCustomized triggers.
    ''' </summary>
    Private CachedWasSample As Boolean = False
    ''' <summary>
    ''' Set when a sample-looking database could not be confirmed because the table was missing, the
    ''' row was missing or the load threw.
    ''' </summary>
    Private CachedSuspicious As Boolean = False

    Friend ReadOnly Property CurrentDatabaseIdentity As DatabaseIdentityInfo
        Get
            ' Returns the cached object without refreshing, so it reflects the last
            ' RefreshCurrentDatabaseIdentity call.
            Return CurrentIdentity
        End Get
    End Property


    Friend ReadOnly Property IsReservedSampleSchema As Boolean
        Get
            ' Reads Main.DbName live rather than CachedDbName, so it follows a schema switch even
            ' before the cache is refreshed.
            Return IsReservedSampleSchemaName(Main.DbName)
        End Get
    End Property


    Friend ReadOnly Property IsSamplePractice As Boolean
        Get
            ' Leans toward sample: either the reserved schema name or a SAMPLE row is enough. For
            ' example, schema allmedsample with a PRACTICE row still counts as sample.
            Return IsReservedSampleSchema OrElse String.Equals(CurrentIdentity.DatabaseType, DatabaseTypeSample, StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Friend ReadOnly Property IsVerifiedSamplePractice As Boolean
        Get
            ' Stricter than IsSamplePractice, because the SAMPLE type, the reserved schema name
            ' and a non-blank GUID must all hold at once.
            Return String.Equals(CurrentIdentity.DatabaseType, DatabaseTypeSample, StringComparison.OrdinalIgnoreCase) AndAlso
                   IsReservedSampleSchema AndAlso CurrentIdentity.DatabaseGuid.Trim.Length > 0
        End Get
    End Property

    Friend ReadOnly Property IsSuspiciousSampleState As Boolean
        Get
            ' True when the schema name claims sample but the row does not confirm it, such as a
            ' reserved schema with a blank GUID, or when the last refresh flagged an unconfirmed
            ' sample.
            Return CachedSuspicious OrElse (IsReservedSampleSchema AndAlso Not IsVerifiedSamplePractice)
        End Get
    End Property

    Friend ReadOnly Property CanTransmit As Boolean
        Get
            ' Transmission, printing and export for submission all use the looser IsSamplePractice
            ' test.
            Return Not IsSamplePractice
        End Get
    End Property

    Friend ReadOnly Property CanPrintForSubmission As Boolean
        Get
            Return Not IsSamplePractice
        End Get
    End Property

    Friend ReadOnly Property CanExportForSubmission As Boolean
        Get
            Return Not IsSamplePractice
        End Get
    End Property

    ''' <summary>
    ''' Drops the identity and every cached flag, so the previous schema's verdict does not carry
    ''' into a new one.
    ''' </summary>
    Friend Sub Clear()
        CurrentIdentity = New DatabaseIdentityInfo
        CachedDbName = ""
        CachedWasSample = False
        CachedSuspicious = False
    End Sub

    ''' <summary>
    ''' Builds a local identity and publishes it at the end, although the early-return branches
    ''' publish partial identities themselves.
    ''' </summary>
    Friend Sub RefreshCurrentDatabaseIdentity()
        Dim identity As New DatabaseIdentityInfo
        ' Recorded before any check, so RefreshIfDatabaseChanged does not retry on every call when
        ' this load fails.
        CachedDbName = Main.DbName.Trim
        CachedSuspicious = False

        Try
            ' With nothing to read, the identity stays the unloaded practice default.
            ' CachedWasSample is left unchanged on this path.
            If Main.DM Is Nothing OrElse Main.DbName.Trim.Length = 0 Then
                identity.LoadError = "Database manager or database name is unavailable."
                CurrentIdentity = identity
                Return
            End If
            If Not EnsureIdentityTableExists() Then
                identity.LoadError = "Could not verify DATABASEIDENTITY table."
                CurrentIdentity = identity
                ' The identity is already published above, so setting DatabaseType here still
                ' changes what IsSamplePractice sees. The return skips the CachedWasSample update.
                If IsReservedSampleSchemaName(Main.DbName) OrElse CachedWasSample Then
                    identity.DatabaseType = DatabaseTypeSample
                    CachedSuspicious = True
                End If
                LogDiagnostic(identity.LoadError)
                Return
            End If
            ' Backfills the SECURITYCUSTOMIZED column and its value before the SELECT names that
            ' column.
            EnsureSecurityCustomizedState()

            ' LIMIT 2 fetches just enough rows to detect a duplicate.
            Dim rowsDV As DataView = Main.DM.GetData("SELECT ID,DATABASEGUID,DATABASETYPE,DISPLAYNAME,MASTERANCHORDATE,LASTREBASERESETDATE,CREATEDAT,CREATEDBYAPPVERSION,SECURITYCUSTOMIZED FROM DATABASEIDENTITY ORDER BY ID LIMIT 2", True)
            If rowsDV Is Nothing OrElse rowsDV.Count = 0 Then
                ' An empty table on a sample-looking database is flagged rather than seeded, so
                ' seeding cannot relabel it as PRACTICE.
                If IsReservedSampleSchemaName(Main.DbName) OrElse CachedWasSample Then
                    identity.DatabaseType = DatabaseTypeSample
                    identity.DisplayName = "Sample Practice"
                    identity.LoadError = "Reserved sample schema has no identity row."
                    CachedSuspicious = True
                    CurrentIdentity = identity
                    LogDiagnostic(identity.LoadError)
                    Return
                Else
                    ' Seeds row ID 1, then reruns the security step and the query. If the insert
                    ' failed, rowsDV stays empty and the identity remains the unloaded default.
                    CreateDefaultPracticeIdentity()
                    EnsureSecurityCustomizedState()
                    rowsDV = Main.DM.GetData("SELECT ID,DATABASEGUID,DATABASETYPE,DISPLAYNAME,MASTERANCHORDATE,LASTREBASERESETDATE,CREATEDAT,CREATEDBYAPPVERSION,SECURITYCUSTOMIZED FROM DATABASEIDENTITY ORDER BY ID LIMIT 2", True)
                End If
            End If
            If rowsDV IsNot Nothing AndAlso rowsDV.Count > 0 Then
                LoadIdentityFromRow(identity, rowsDV.Item(0))
                identity.IsLoaded = True
                ' Duplicate rows are tolerated: the lowest ID is used and only LoadError records
                ' the problem.
                If rowsDV.Count > 1 Then
                    identity.LoadError = "DATABASEIDENTITY has more than one row; first row was used."
                    LogDiagnostic(identity.LoadError)
                End If
            End If
        Catch ex As Exception
            identity.LoadError = ex.Message
            ' Same rule as the missing-table branch: exceptions on a sample-looking database
            ' resolve to sample.
            If IsReservedSampleSchemaName(Main.DbName) OrElse CachedWasSample Then
                identity.DatabaseType = DatabaseTypeSample
                CachedSuspicious = True
            End If
            LogDiagnostic("Identity load failed: " & ex.Message)
        End Try

        CurrentIdentity = identity
        ' Stored after publishing, so the next refresh of this schema can fall back to sample if
        ' its load fails.
        CachedWasSample = IsSamplePractice
    End Sub

    ''' <summary>
    ''' Refreshes first so the answer matches the schema open now. When the action is blocked it
    ''' shows the message itself and returns False, so callers only test the result.
    ''' </summary>
    Friend Function AssertOutboundAllowed(actionName As String) As Boolean
        RefreshIfDatabaseChanged()
        If CanTransmit Then Return True
        MessageBox.Show(GetBlockedActionMessage(actionName), "Unavailable in Sample Practice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function

    Friend Function GetBlockedActionMessage(actionName As String) As String
        ' Any name containing CLAIM in any case, such as " print claim ", gets the short claim
        ' text with no Action prefix.
        If actionName IsNot Nothing AndAlso actionName.Trim.ToUpperInvariant.Contains("CLAIM") Then
            Return "Sample Practice lets you create, edit, and preview fictional claims. Printing and electronic submission are disabled."
        End If

        Dim prefix As String = ""
        If actionName IsNot Nothing AndAlso actionName.Trim.Length > 0 Then
            prefix = "Action: " & actionName.Trim & Environment.NewLine & Environment.NewLine
        End If
        Return prefix & "This Sample Practice contains fictional demonstration data. To protect you from accidentally sending sample claims, statements, payments, or messages, this action is disabled." & Environment.NewLine & Environment.NewLine & _
            "Switch to your practice database to use this feature."
    End Function

    Friend Function AssertClaimSubmissionOutputAllowed(actionName As String) As Boolean
        RefreshIfDatabaseChanged()
        ' Uses the strict IsVerifiedSamplePractice test, so a reserved schema whose row is not
        ' confirmed still passes here. actionName does not affect the message.
        If Not IsVerifiedSamplePractice Then Return True
        MessageBox.Show("Sample Practice lets you create, edit, and preview fictional claims. Printing and electronic submission are disabled.", "Unavailable in Sample Practice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function

    Friend Function GetCurrentDisplayName() As String
        RefreshIfDatabaseChanged()
        If CurrentIdentity IsNot Nothing AndAlso CurrentIdentity.DisplayName.Trim.Length > 0 Then
            Return CurrentIdentity.DisplayName.Trim
        End If
        ' Falls back to the trimmed schema name when the identity has no display name.
        Return Main.DbName.Trim
    End Function

    Friend Function IsReservedSampleSchemaName(schemaName As String) As Boolean
        ' schemaName must not be Nothing, because Trim is called on it directly.
        Return String.Equals(schemaName.Trim, ReservedSampleSchema, StringComparison.OrdinalIgnoreCase)
    End Function

    Friend Function HasUntouchedDefaultEvaluationSecurity() As Boolean
        Try
            ' The inner function already catches errors, so this Catch is a second guard.
            Return IsExactUntouchedDefaultEvaluationSecurity()
        Catch
            Return False
        End Try
    End Function

    Friend Function MarkSecurityCustomized() As Boolean
        Try
            If Main.DM Is Nothing OrElse Main.DbName.Trim.Length = 0 Then Return False
            If Not EnsureIdentityTableExists() Then Return False
            ' Targets only row ID 1, then refreshes so CurrentIdentity.SecurityCustomized reflects
            ' the new value. That refresh does not call Clear, so CachedWasSample still applies.
            If Not Main.DM.Execute("UPDATE DATABASEIDENTITY SET SECURITYCUSTOMIZED=1 WHERE ID=1") Then Return False
            RefreshCurrentDatabaseIdentity()
            Return True
        Catch ex As Exception
            LogDiagnostic("Security customization flag update failed: " & ex.Message)
            Return False
        End Try
    End Function

    Private Sub RefreshIfDatabaseChanged()
        ' Trimmed and case-insensitive, so " Practice1" and "practice1" count as the same schema.
        If Not String.Equals(CachedDbName, Main.DbName.Trim, StringComparison.OrdinalIgnoreCase) Then
            Clear()
            RefreshCurrentDatabaseIdentity()
        End If
    End Sub

    Private Function EnsureIdentityTableExists() As Boolean
        ' IF NOT EXISTS lets this run on every refresh. SECURITYCUSTOMIZED is nullable with a NULL
        ' default, so an unset value stays distinguishable from 0.
        Return Main.DM.Execute("CREATE TABLE IF NOT EXISTS DATABASEIDENTITY (" & _
                               "ID INT NOT NULL, " & _
                               "DATABASEGUID VARCHAR(36) NOT NULL DEFAULT '', " & _
                               "DATABASETYPE VARCHAR(20) NOT NULL DEFAULT 'PRACTICE', " & _
                               "DISPLAYNAME VARCHAR(100) NOT NULL DEFAULT '', " & _
                               "MASTERANCHORDATE DATE NULL, " & _
                               "LASTREBASERESETDATE DATE NULL, " & _
                               "CREATEDAT DATETIME NULL, " & _
                               "CREATEDBYAPPVERSION VARCHAR(30) NOT NULL DEFAULT '', " & _
                               "SECURITYCUSTOMIZED TINYINT NULL DEFAULT NULL, " & _
                               "PRIMARY KEY (ID))")
    End Function

    Private Function EnsureIdentityColumnExists(columnName As String, columnDefinition As String) As Boolean
        Try
            ' Adds the column only when SHOW COLUMNS finds no match. The name is quoted with
            ' SqlText inside the LIKE pattern.
            Dim columnDV As DataView = Main.DM.GetData("SHOW COLUMNS FROM DATABASEIDENTITY LIKE '" & SqlText(columnName) & "'", True)
            If columnDV IsNot Nothing AndAlso columnDV.Count > 0 Then Return True
            Return Main.DM.Execute("ALTER TABLE DATABASEIDENTITY ADD COLUMN " & columnName & " " & columnDefinition)
        Catch ex As Exception
            LogDiagnostic("Identity column check failed: " & ex.Message)
            Return False
        End Try
    End Function

    Friend Function EnsureSecurityCustomizedState() As Boolean
        ' Fills the flag once: any stored value is left alone. A null becomes 0 only when exactly
        ' the one default login remains, and 1 otherwise.
        If Not EnsureIdentityColumnExists("SECURITYCUSTOMIZED", "TINYINT NULL DEFAULT NULL") Then Return False
        Try
            ' IFNULL turns NULL into an empty string, so the length test separates unset from set.
            Dim value As String = Main.DM.GetDataFieldString("SELECT IFNULL(CAST(SECURITYCUSTOMIZED AS CHAR),'') FROM DATABASEIDENTITY WHERE ID=1").Trim
            If value.Length > 0 Then Return True

            Dim newValue As String = If(IsExactUntouchedDefaultEvaluationSecurity(), "0", "1")
            Return Main.DM.Execute("UPDATE DATABASEIDENTITY SET SECURITYCUSTOMIZED=" & newValue & " WHERE ID=1")
        Catch ex As Exception
            LogDiagnostic("Security customization initialization failed: " & ex.Message)
            Return False
        End Try
    End Function

    Private Sub CreateDefaultPracticeIdentity()
        ' Skips the reserved sample schema, so it cannot be labeled PRACTICE by default.
        If IsReservedSampleSchemaName(Main.DbName) Then Return

        Dim displayName As String = Main.DbName.Trim
        Try
            ' A non-blank SYSINFO NAME replaces the schema name as the display name. Any failure
            ' here is ignored and the schema name is kept.
            If Main.DS IsNot Nothing AndAlso Main.DS.CheckIfTableExists("SYSINFO", False) Then
                Dim sysName As String = Main.DM.GetDataFieldString("SELECT IFNULL(NAME,'') FROM SYSINFO LIMIT 1").Trim
                If sysName.Length > 0 Then displayName = sysName
            End If
        Catch
        End Try

        Dim initialSecurityCustomized As String = If(IsExactUntouchedDefaultEvaluationSecurity(), "0", "1")
        ' Inserts ID 1, the row every UPDATE in this module targets. The caller re-queries
        ' afterwards to see whether the insert took.
        Main.DM.Execute("INSERT INTO DATABASEIDENTITY (ID,DATABASEGUID,DATABASETYPE,DISPLAYNAME,CREATEDAT,CREATEDBYAPPVERSION,SECURITYCUSTOMIZED) VALUES " & _
                        "(1,'" & SqlText(Guid.NewGuid.ToString) & "','" & DatabaseTypePractice & "','" & SqlText(displayName) & "',NOW(),'" & SqlText(Main.pcFullVersionShort) & "'," & initialSecurityCustomized & ")")
    End Sub

    Private Sub LoadIdentityFromRow(identity As DatabaseIdentityInfo, row As DataRowView)
        identity.DatabaseGuid = SafeString(row, "DATABASEGUID")
        ' Anything other than SAMPLE, including blank or unknown text, becomes PRACTICE.
        identity.DatabaseType = SafeString(row, "DATABASETYPE").ToUpperInvariant
        If identity.DatabaseType <> DatabaseTypeSample Then identity.DatabaseType = DatabaseTypePractice
        identity.DisplayName = SafeString(row, "DISPLAYNAME")
        If identity.DisplayName.Trim.Length = 0 AndAlso identity.DatabaseType = DatabaseTypeSample Then
            identity.DisplayName = "Sample Practice"
        End If
        identity.MasterAnchorDate = SafeDate(row, "MASTERANCHORDATE")
        identity.LastRebaseResetDate = SafeDate(row, "LASTREBASERESETDATE")
        identity.CreatedAt = SafeDate(row, "CREATEDAT")
        identity.CreatedByAppVersion = SafeString(row, "CREATEDBYAPPVERSION")
        ' A null or unreadable flag counts as customized.
        identity.SecurityCustomized = SafeBoolean(row, "SECURITYCUSTOMIZED", True)
    End Sub

    Private Function IsExactUntouchedDefaultEvaluationSecurity() As Boolean
        Try
            ' Requires the USERS table and exactly one user with login demo and password demo,
            ' compared case-insensitively, with ENLOGIN true. Any extra user or any exception
            ' yields False.
            If Main.DM Is Nothing OrElse Main.DM.Users Is Nothing OrElse Not Main.DS.CheckIfTableExists("USERS", False) Then Return False
            Dim usersDV As DataView = Main.DM.Users.GetDataView()
            If usersDV Is Nothing OrElse usersDV.Count <> 1 Then Return False

            Dim row As DataRowView = usersDV.Item(0)
            If String.Compare(SafeString(row, "LOGINID"), "demo", True) <> 0 Then Return False
            If String.Compare(SafeString(row, "LOGINPASS"), "demo", True) <> 0 Then Return False
            If Not SafeBoolean(row, "ENLOGIN", False) Then Return False
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function SafeString(row As DataRowView, fieldName As String) As String
        ' A null row, missing column or DBNull gives an empty string, and other values are
        ' trimmed.
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(fieldName) OrElse IsDBNull(row.Item(fieldName)) Then Return ""
        Return row.Item(fieldName).ToString.Trim
    End Function

    Private Function SafeDate(row As DataRowView, fieldName As String) As Date
        ' The fallback matches the DatabaseIdentityInfo defaults, so unset and unparseable dates
        ' look the same.
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(fieldName) OrElse IsDBNull(row.Item(fieldName)) Then Return New Date(1899, 12, 30)
        Try
            Return CDate(row.Item(fieldName))
        Catch
            Return New Date(1899, 12, 30)
        End Try
    End Function

    Private Function SafeBoolean(row As DataRowView, fieldName As String, defaultValue As Boolean) As Boolean
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(fieldName) OrElse IsDBNull(row.Item(fieldName)) Then Return defaultValue
        Try
            Return CBool(row.Item(fieldName))
        Catch
            Return defaultValue
        End Try
    End Function

    Private Function SqlText(value As String) As String
        If value Is Nothing Then Return ""
        ' Doubles single quotes so the value can sit inside a SQL string literal, and Nothing
        ' becomes an empty string.
        Return value.Replace("'", "''")
    End Function

    Private Sub LogDiagnostic(message As String)
        Try
            ' Errors from Main.tr are swallowed, so a diagnostic call cannot break the identity
            ' checks that make it.
            Main.tr("SamplePracticeGuard: " & message)
        Catch
        End Try
    End Sub

End Module
