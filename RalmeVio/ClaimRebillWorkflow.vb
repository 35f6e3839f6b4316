''' <summary>
''' Keeps a rebill flag on CLAIMS rows and adds the four columns it needs on demand. Every public
''' call first runs EnsureClaimRebillColumns. It checks each column with a SHOW COLUMNS query, runs
''' ALTER TABLE only for a missing one, and caches success in a module-level flag, so the schema is
''' probed on each call until it succeeds. Marking stores a reason, the current time and IdUser,
''' clearing resets all four columns, and the query reads the flag back. Any exception or failed
''' check returns False instead of propagating.
''' </summary>
Module ClaimRebillWorkflow

    ''' <summary>
    ''' Set only after all four columns are confirmed, so a failed attempt is not remembered and is
    ''' retried on the next call.
    ''' </summary>
    Private ClaimRebillColumnsEnsured As Boolean = False

    Friend Function EnsureClaimRebillColumns() As Boolean
        If ClaimRebillColumnsEnsured Then Return True

        Dim ok As Boolean = True

        Try
            ' The call comes before AndAlso ok so it still runs after an earlier column failed;
            ' each missing column is attempted on every pass.
            ok = EnsureClaimsColumn("NEEDSREBILLED", "ALTER TABLE CLAIMS ADD COLUMN NEEDSREBILLED TINYINT NOT NULL DEFAULT 0") AndAlso ok
            ok = EnsureClaimsColumn("REBILLREASON", "ALTER TABLE CLAIMS ADD COLUMN REBILLREASON VARCHAR(255) NULL") AndAlso ok
            ok = EnsureClaimsColumn("REBILLDATE", "ALTER TABLE CLAIMS ADD COLUMN REBILLDATE DATETIME NULL") AndAlso ok
            ok = EnsureClaimsColumn("REBILLBY", "ALTER TABLE CLAIMS ADD COLUMN REBILLBY INT NULL") AndAlso ok
        Catch
            ok = False
        End Try

        ' Re-checks all four columns after the ALTERs, and caches True only when both the adds and
        ' this check pass.
        ClaimRebillColumnsEnsured = ok AndAlso AreClaimRebillColumnsAvailable()
        Return ClaimRebillColumnsEnsured
    End Function

    Friend Function MarkClaimNeedsRebilled(ByVal claimId As Integer, Optional ByVal reason As String = "Claim updated") As Boolean
        If claimId <= 0 Then Return False
        If Not EnsureClaimRebillColumns() Then Return False

        ' A Nothing, empty or whitespace-only reason becomes the default, so marking always writes
        ' a non-blank REBILLREASON.
        If reason Is Nothing OrElse reason.Trim().Length = 0 Then reason = "Claim updated"

        Try
            Return DM.Execute("UPDATE CLAIMS SET NEEDSREBILLED = 1, REBILLREASON = '" & SqlText(reason.Trim()) &
                              "', REBILLDATE = NOW(), REBILLBY = " & IdUser.ToString() &
                              " WHERE ID = " & claimId.ToString())
        Catch
            Return False
        End Try
    End Function

    Friend Function ClearClaimNeedsRebilled(ByVal claimId As Integer) As Boolean
        If claimId <= 0 Then Return False
        If Not EnsureClaimRebillColumns() Then Return False

        Try
            Return DM.Execute("UPDATE CLAIMS SET NEEDSREBILLED = 0, REBILLREASON = '', REBILLDATE = NULL, REBILLBY = 0 WHERE ID = " & claimId.ToString())
        Catch
            Return False
        End Try
    End Function

    Friend Function IsClaimNeedsRebilled(ByVal claimId As Integer) As Boolean
        If claimId <= 0 Then Return False
        If Not EnsureClaimRebillColumns() Then Return False

        Try
            Return DM.GetDataFieldBool("SELECT IFNULL(NEEDSREBILLED,0) FROM CLAIMS WHERE ID = " & claimId.ToString())
        Catch
            Return False
        End Try
    End Function

    Friend Function AreClaimRebillColumnsAvailable() As Boolean
        Return ClaimColumnExists("NEEDSREBILLED") AndAlso
               ClaimColumnExists("REBILLREASON") AndAlso
               ClaimColumnExists("REBILLDATE") AndAlso
               ClaimColumnExists("REBILLBY")
    End Function

    ''' <summary>
    ''' Reports whether the column exists after the attempt rather than whether an ALTER ran, so an
    ''' already-present column returns True without altering anything.
    ''' </summary>
    Private Function EnsureClaimsColumn(ByVal columnName As String, ByVal alterSql As String) As Boolean
        Try
            If Not ClaimColumnExists(columnName) Then
                DM.Execute(alterSql)
            End If

            Return ClaimColumnExists(columnName)
        Catch
            Return False
        End Try
    End Function

    Private Function ClaimColumnExists(ByVal columnName As String) As Boolean
        Try
            Dim dv As DataView = DM.GetData("SHOW COLUMNS FROM CLAIMS LIKE '" & SqlText(columnName) & "'", True)
            Return dv IsNot Nothing AndAlso dv.Count > 0
        Catch
            Return False
        End Try
    End Function

    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        ' Doubles each backslash first and then each single quote, for use inside a quoted SQL
        ' literal; for example O'Neil becomes O''Neil and a\b becomes a\\b.
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

End Module
