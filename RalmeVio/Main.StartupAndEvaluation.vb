' Runs the startup checks and evaluation-license routing, sharing state through module-level
' fields. CheckData decides whether to run quick install, reindex or schema creation before
' startup continues. The first-run helpers read a FIRSTRUNCOMPLETED flag in SYSINFO, add it when
' it is missing, and otherwise fall back to scanning practice tables for data. The evaluation
' helpers switch the active schema by changing DbName and reconnecting DM, gate trial registration
' through TrialRegistrationManager, and open the onboarding wizard when a pending SetupPractice
' intent still applies. Most database helpers catch exceptions and return a fixed fallback value
' instead of throwing.
#Region " Imports "

Imports System.Data.SqlClient
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports System.Windows.Forms.Control
Imports System.IO.Directory
Imports Gecko
Imports System.Security.Principal
Imports System.Security.Permissions
Imports System.Reflection
Imports System.Net.Mail
Imports LogicNP.CryptoLicensing

#End Region

Partial Module Main

    Friend IsReindex As Boolean
    Friend DS As DataStructure
    Friend DM As DataManager
    Friend LC As CryptoLicense
    Friend SC As Security
    Friend SI As SysInfo

    Friend DbName As String
    ''' <summary>
    ''' Read once from the executing assembly's version, and passed to TrialRegistrationManager so
    ''' trial state is loaded per installation and version.
    ''' </summary>
    Friend pcFullVersion As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString

    Friend IsDemoMode As Boolean
    Friend LicenseMachineCode As String
    Friend LC_UB04 As Boolean
    ''' <summary>
    ''' Set to C_OK by TryAutoLoginUntouchedEvaluation after a successful automatic demo login.
    ''' </summary>
    Friend CRetVal As String
    Friend C_OK As String = "OK"
    Friend LsIsClaimUB04 As Boolean

    Friend C_ZENTEVEL As String = "RalmeVio PM"

    Friend RF As New RunnedForms
    Friend DemoModeDays As Integer
    Private EvaluationLoginDatabaseName As String
    Friend EvaluationLoginPersistSelection As Boolean
    ''' <summary>
    ''' Pending startup intent read by RunPendingEvaluationSetupPracticeWizard;
    ''' ClearEvaluationStartupIntent resets it together with the database name and persist flag.
    ''' </summary>
    Private EvaluationStartupMode As EvaluationStartupIntent

    Friend Function SelectClaimType() As SelectedClaimType

        Dim fr As New FrUBGetClaimType

        ' Without the UB04 license option the UB04 button is disabled and the UB04 claim flag is
        ' forced off before the dialog opens.
        If LC_UB04 = False Then
            fr.BtUB04_ICD10.Enabled = False
            LsIsClaimUB04 = False
        End If

        Dim dRes = RF.RunModal(fr)
        fr.Dispose()
        fr = Nothing

        ' Maps the dialog result to a claim type: OK and No both give CMS1500, Cancel gives
        ' CANCEL, and Retry or any other result gives UB04.
        Select Case dRes

            Case DialogResult.OK
                Return SelectedClaimType.CMS1500_ICD10

            Case DialogResult.Cancel
                Return SelectedClaimType.CANCEL

            Case DialogResult.No
                Return SelectedClaimType.CMS1500_ICD10

            Case DialogResult.Retry
                Return SelectedClaimType.UB04_ICD10

            Case Else
                Return SelectedClaimType.UB04_ICD10
        End Select

    End Function

    ''' <summary>
    ''' Linear scan returning the first row whose ID equals IdToFind, or Nothing. CInt on the ID
    ''' column throws if a row holds DBNull there.
    ''' </summary>
    Friend Function ScanFind(ByVal IdToFind As Integer, ByRef dv As DataView) As DataRowView
        Dim drw As DataRowView
        For i As Integer = 0 To dv.Count - 1
            drw = dv.Item(i)
            If CInt(drw("ID")) = IdToFind Then
                Return drw
            End If
        Next i
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the trimmed CODE of the row with that ID, or an empty string when no row matches.
    ''' </summary>
    Friend Function _GetStateByID(ByVal nID As Integer, ByRef dv As DataView) As String
        Dim drw As DataRowView = ScanFind(nID, dv)
        If drw Is Nothing Then Return ""
        Return CType(drw("CODE"), String).Trim
    End Function

    ''' <summary>
    ''' A DBNull field counts as empty, and values are trimmed and upper-cased. For example " 12345"
    ''' and "6789" give "12345-6789", while an empty extension gives just "12345" with no hyphen.
    ''' </summary>
    Friend Function GetZipText(ByRef rw As DataRow, ByRef sZipCodeField As String, ByRef sZipExtField As String) As String
        Dim sValue As String = If(IsDBNull(rw.Item(sZipCodeField)), "", CStr(rw.Item(sZipCodeField)).Trim.ToUpper)
        Dim sValueExt As String = If(IsDBNull(rw.Item(sZipExtField)), "", CStr(rw.Item(sZipExtField)).Trim.ToUpper)
        If sValueExt.Length = 0 Then Return sValue
        Return sValue & "-" & sValueExt
    End Function

    ''' <summary>
    ''' Same formatting as the DataRow overload, reading through a DataRowView.
    ''' </summary>
    Friend Function GetZipText(ByRef rw As DataRowView, ByRef sZipCodeField As String, ByRef sZipExtField As String) As String
        Dim sValue As String = If(IsDBNull(rw.Item(sZipCodeField)), "", CStr(rw.Item(sZipCodeField)).Trim.ToUpper)
        Dim sValueExt As String = If(IsDBNull(rw.Item(sZipExtField)), "", CStr(rw.Item(sZipExtField)).Trim.ToUpper)
        If sValueExt.Length = 0 Then Return sValue
        Return sValue & "-" & sValueExt
    End Function

    ''' <summary>
    ''' Both arguments must be non-null, since Trim is called on them directly; the hyphen is added
    ''' only when the trimmed extension is not empty.
    ''' </summary>
    Friend Function GetZipAsString(ByVal sZipCode As String, ByVal sZipExt As String) As String
        sZipCode = sZipCode.Trim.ToUpper
        sZipExt = sZipExt.Trim.ToUpper
        If sZipExt <> "" Then
            Return sZipCode & "-" & sZipExt
        Else
            Return sZipCode
        End If
    End Function

    Friend Function Max(ByVal lValue1 As Date, ByVal lValue2 As Date) As Date
        If lValue1 > lValue2 Then
            Return lValue1
        Else
            Return lValue2
        End If
    End Function

    ''' <summary>
    ''' Acts as a logical OR: True if either value is True.
    ''' </summary>
    Friend Function Max(ByVal lValue1 As Boolean, ByVal lValue2 As Boolean) As Boolean
        If lValue1 Or lValue2 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rounds a maximum value up to a tidy axis limit. Each later test overwrites the earlier one,
    ''' so the smallest listed step strictly above nMax wins: 120 gives 150, 100 gives 150, 1200
    ''' gives 5000. Values of 2000000 or more keep the first result, for example 2345678 / 10 =
    ''' 234567.8, which CInt rounds to 234568, then (1 + 234568) * 10 = 2345690. CInt throws
    ''' OverflowException once nMax / 10 exceeds the Int32 range.
    ''' </summary>
    Friend Function GetMaxForGraph(ByVal nMax As Decimal) As Decimal
        Dim retval As Decimal = 10 * (1 + CInt(nMax / 10))
        If nMax < 2000000 Then retval = 2000000
        If nMax < 1000000 Then retval = 1000000
        If nMax < 500000 Then retval = 500000
        If nMax < 300000 Then retval = 300000
        If nMax < 200000 Then retval = 200000
        If nMax < 150000 Then retval = 150000
        If nMax < 100000 Then retval = 100000
        If nMax < 50000 Then retval = 50000
        If nMax < 30000 Then retval = 30000
        If nMax < 20000 Then retval = 20000
        If nMax < 10000 Then retval = 10000
        If nMax < 5000 Then retval = 5000
        If nMax < 1000 Then retval = 1000
        If nMax < 500 Then retval = 500
        If nMax < 300 Then retval = 300
        If nMax < 250 Then retval = 250
        If nMax < 200 Then retval = 200
        If nMax < 150 Then retval = 150
        If nMax < 100 Then retval = 100
        If nMax < 50 Then retval = 50
        If nMax < 30 Then retval = 30
        If nMax < 20 Then retval = 20
        If nMax < 10 Then retval = 10
        Return retval
    End Function

    '//////////////////////////////////////////////////////////////////////////////////////////////////////
    ' swap any variables... It assumes that the types of variable1 and variables2 are the same
    Friend Sub swap(ByRef Date1 As Date, ByRef Date2 As Date)
        Dim dTemp As Date = Date1
        Date1 = Date2
        Date2 = dTemp
        dTemp = Nothing
    End Sub

    ' swap any variables... It assumes that the types of variable1 and variables2 are the same
    Friend Sub swap(ByRef N1 As Integer, ByRef N2 As Integer)
        Dim nTemp As Integer = N1
        N1 = N2
        N2 = nTemp
    End Sub

    ''' <summary>
    ''' Returns "1" for True and "0" for False.
    ''' </summary>
    Public Function bts(ByVal lValue As Boolean) As String
        If lValue = True Then
            Return CInt(1).ToString
        Else
            Return CInt(0).ToString
        End If
    End Function
    'boolean to string

    Public Function CheckData() As Boolean

        ' Reindex requested on an empty database: quick install runs instead, and startup
        ' continues only if it returns OK. IsReindex is cleared so later code does not reindex
        ' again.
        If IsReindex AndAlso DS.IsNewDatabase Then
            DS.ReindexLog("/REINDEX requested but database is empty - running QuickInstall instead.")

            Dim quickInstall As New FrQuickInstall
            quickInstall.ShowInTaskbar = True

            Dim installResult As DialogResult = quickInstall.ShowDialog
            quickInstall.Dispose()
            IsReindex = False

            Return (installResult = DialogResult.OK)
        ElseIf IsReindex AndAlso IsFirstRunOnboardingDatabase() Then
            DS.ReindexLog("/REINDEX requested on first-run onboarding database - skipping Reindex workflow.")
            IsReindex = False
            Return True
        ElseIf IsReindex Then
            DS.ReindexLog("/REINDEX requested on existing database - running Reindex workflow.")
            ' Any exception from the reindex form is reported and stops startup by returning
            ' False; IsReindex stays set in that case.
            Try
                Dim reindex As New FrReindex
                reindex.ShowInTaskbar = True
                reindex.ShowDialog()
                reindex.Dispose()
            Catch ex As Exception
                MsgBox(C_MED & " cannot reindex data" & vbCr & vbCr & "Error: " & ex.ToString, MsgBoxStyle.Critical, C_ZENTEVEL)
                Return False
            End Try

            IsReindex = False
            Return True
        End If

        ' Without /REINDEX: an empty database runs quick install, and the presence of the ZIPCODES
        ' table is taken as proof that the schema already exists.
        If DS.IsNewDatabase Then
            Dim quickInstall As New FrQuickInstall
            quickInstall.ShowInTaskbar = True
            Dim installResult As DialogResult = quickInstall.ShowDialog
            quickInstall.Dispose()
            Return (installResult = DialogResult.OK)

        ElseIf DS.CheckIfTableExists("ZIPCODES", False) Then
            Return True
        Else
            ' Missing schema: OK runs the reindex form with IsReindex temporarily True to build
            ' the schema, and Cancel ends the process at once through End.
            If MsgBox("MySQL Database Schema could not be found, Click Cancel to exit, " & vbCr &
                  "or click OK for creating new Database Schema", CStl(vbOKCancel + vbExclamation), C_MED) = MsgBoxResult.Ok Then

                IsReindex = True
                Dim res As New FrReindex
                res.ShowInTaskbar = True
                res.ShowDialog()
                WaitDelete()
                IsReindex = False
                If res.DialogResult = DialogResult.OK Then
                    res.Dispose()
                    res = Nothing
                    Return True
                Else
                    res.Dispose()
                    res = Nothing
                End If

            Else
                End
            End If
        End If
        ' Reached only when the schema-building reindex did not close with OK.
        CheckData = False
    End Function

    ''' <summary>
    ''' True only when SYSINFO exists, first run is not marked complete and no practice data is
    ''' found; any exception counts as not onboarding.
    ''' </summary>
    Private Function IsFirstRunOnboardingDatabase() As Boolean
        Try
            If Not DS.CheckIfTableExists("SYSINFO", False) Then Return False
            If IsFirstRunCompleted() Then Return False
            If HasExistingPracticeData() Then Return False

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Without SYSINFO, or on any error, first run is treated as completed. Without the flag
    ''' column, the answer is inferred from existing data. If the flag is not 1 but data exists, the
    ''' flag is written as completed so later checks read it directly.
    ''' </summary>
    Friend Function IsFirstRunCompleted() As Boolean
        Try
            If Not DS.CheckIfTableExists("SYSINFO", False) Then Return True

            If Not SysInfoColumnExists("FIRSTRUNCOMPLETED") Then
                Return HasExistingPracticeData()
            End If

            ' IFNULL maps a null flag to 0, and only the trimmed text "1" counts as completed.
            If DM.GetDataFieldString("SELECT IFNULL(FIRSTRUNCOMPLETED,0) FROM SYSINFO LIMIT 1").Trim = "1" Then
                Return True
            End If

            If HasExistingPracticeData() Then
                SetFirstRunCompleted(True)
                Return True
            End If

            Return False
        Catch
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Adds the flag column on first use with default 0, then sets it on every SYSINFO row. Errors
    ''' are ignored, so callers cannot tell whether the write happened.
    ''' </summary>
    Friend Sub SetFirstRunCompleted(ByVal isCompleted As Boolean)
        Try
            If Not DS.CheckIfTableExists("SYSINFO", False) Then Exit Sub

            If Not SysInfoColumnExists("FIRSTRUNCOMPLETED") Then
                DM.Execute("ALTER TABLE SYSINFO ADD COLUMN FIRSTRUNCOMPLETED TINYINT NOT NULL DEFAULT 0")
            End If

            DM.Execute("UPDATE SYSINFO SET FIRSTRUNCOMPLETED=" & If(isCompleted, "1", "0"))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Logs in as demo/demo only for an evaluation license whose target schema exists and can be
    ''' switched to. The schema must be either a verified sample schema or a PRACTICE schema that is
    ''' not reserved, and its security must still be the untouched default. Any failed check or
    ''' exception returns False without setting demo mode.
    ''' </summary>
    Private Function TryAutoLoginUntouchedEvaluation(ByVal databaseName As String, ByVal persistSelection As Boolean) As Boolean
        Try
            If LC Is Nothing OrElse Not LC.IsEvaluationLicense() Then Return False
            If Not EvaluationDatabaseAvailable(databaseName) Then Return False
            If Not SwitchToEvaluationDatabase(databaseName, persistSelection) Then Return False

            ' A reserved sample schema name must also pass sample verification; any other name
            ' must not be reserved and must identify as PRACTICE.
            If SamplePracticeGuard.IsReservedSampleSchemaName(databaseName) Then
                If Not SamplePracticeGuard.IsVerifiedSamplePractice Then Return False
            Else
                If SamplePracticeGuard.IsReservedSampleSchema Then Return False

                If String.Compare(SamplePracticeGuard.CurrentDatabaseIdentity.DatabaseType, "PRACTICE", True) <> 0 Then
                    Return False
                End If
            End If

            If SamplePracticeGuard.CurrentDatabaseIdentity.SecurityCustomized Then Return False
            If Not SamplePracticeGuard.HasUntouchedDefaultEvaluationSecurity() Then Return False

            If Not SC.Login("demo", "demo") Then Return False

            IsDemoMode = True
            CRetVal = C_OK
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns whether startup may continue. Expired trials and registered installs pass straight
    ''' through, and only a stage that requires registration shows the gate dialog, whose OK result
    ''' allows continuing. Errors are traced and also allow continuing.
    ''' </summary>
    Private Function HandleEvaluationTrialRegistrationGate() As Boolean
        Try
            Dim installationId As String = TrialRegistrationManager.GetInstallationMachineIdentifier(LicenseMachineCode)
            Dim state As TrialRegistrationState = TrialRegistrationManager.LoadState(installationId, pcFullVersion)
            Dim stage As TrialRegistrationStage = TrialRegistrationManager.GetEffectiveTrialStage(LC.RemainingUsageDays, DemoModeDays, LC.IsEvaluationExpired(), state)

            If stage.IsExpired Then
                Return True
            End If

            If state.Registered Then
                Return True
            End If

            If stage.RequiresRegistration Then
                Using gate As New FrTrialRegistrationRequiredGate(stage, installationId, pcFullVersion)
                    Return gate.ShowDialog() = DialogResult.OK
                End Using
            End If
        Catch ex As Exception
            tr("Trial registration gate error: " & ex.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Single quotes are doubled before the name is embedded in the SQL literal. The upper-cased
    ''' comparison makes the match case-insensitive, and exactly one matching schema is required.
    ''' </summary>
    Private Function EvaluationDatabaseAvailable(ByVal databaseName As String) As Boolean
        Try
            Dim safeDatabaseName As String = databaseName.Trim.Replace("'", "''")
            Return DM.GetDataCount("SELECT COUNT(*) FROM INFORMATION_SCHEMA.SCHEMATA WHERE UPPER(SCHEMA_NAME) = '" & safeDatabaseName.ToUpper & "'") = 1
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does nothing when the names already match, ignoring case and surrounding spaces. Otherwise
    ''' it clears the cached guard identity, stores the new name, optionally saves it to the ini
    ''' file, and reconnects DM before reloading SI and the identity. That order matters because the
    ''' new connection and the reloaded data use the updated DbName.
    ''' </summary>
    Friend Function SwitchToEvaluationDatabase(ByVal databaseName As String, ByVal persistSelection As Boolean) As Boolean
        Try
            If String.Compare(DbName.Trim, databaseName.Trim, True) <> 0 Then
                SamplePracticeGuard.Clear()
                DbName = databaseName.Trim
                If persistSelection Then SaveIniFile()

                DM.CloseConnection()
                DM.GetConnection()
                SI.LoadData()
                SamplePracticeGuard.RefreshCurrentDatabaseIdentity()
            End If

            ' True when DbName now matches the request. If an exception occurs after DbName was
            ' assigned, the name stays changed while the function returns False.
            Return String.Compare(DbName.Trim, databaseName.Trim, True) = 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs only in demo mode on the sample practice and after the user confirms. It then switches
    ''' and persists the fixed practice database name and restarts the application; End stops the
    ''' current process after Restart queues the new instance.
    ''' </summary>
    Friend Sub RouteSamplePracticeToPracticeSetup()
        Try
            If Not IsDemoMode Then Exit Sub
            If Not SamplePracticeGuard.IsSamplePractice Then Exit Sub

            If MsgBox("RalmeVio PM will close Sample Data and reopen so you can set up your own practice." & vbCrLf & vbCrLf &
                      "No sample patients, claims, providers, or other sample records will be copied.",
                      CStl(vbYesNo + vbQuestion), C_MED) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            If Not SwitchToEvaluationDatabase("allmeddata", True) Then
                MsgBox("RalmeVio PM could not switch to your practice setup database. Please contact RalmeVio PM support at 800-555-0100.",
                       vbInformation, C_MED)
                Exit Sub
            End If

            Application.Restart()
            End
        Catch ex As Exception
            MsgBox("RalmeVio PM could not reopen your practice setup. Please contact RalmeVio PM support at 800-555-0100." & vbCrLf & vbCrLf & ex.Message,
                   vbInformation, C_MED)
        End Try
    End Sub

    ''' <summary>
    ''' True only when exactly one user row exists with LOGINID and LOGINPASS both equal to demo
    ''' (case-insensitive, trimmed) and ENLOGIN set.
    ''' </summary>
    Private Function IsUntouchedDefaultEvaluationSecurity() As Boolean
        Try
            If DM Is Nothing OrElse DM.Users Is Nothing Then Return False

            Dim dv As DataView = DM.Users.GetDataView
            If dv Is Nothing OrElse dv.Count <> 1 Then Return False

            Dim drv As DataRowView = dv(0)
            If String.Compare(CStr(drv("LOGINID")).Trim, "demo", True) <> 0 Then Return False
            If String.Compare(CStr(drv("LOGINPASS")).Trim, "demo", True) <> 0 Then Return False
            If Not CBool(drv("ENLOGIN")) Then Return False

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The name is quote-escaped and used as a LIKE pattern, so an underscore in a column name
    ''' would also match any single character.
    ''' </summary>
    Private Function SysInfoColumnExists(ByVal columnName As String) As Boolean
        Try
            If Not DS.CheckIfTableExists("SYSINFO", False) Then Return False

            Dim dv As DataView = DM.GetData("SHOW COLUMNS FROM SYSINFO LIKE '" & columnName.Replace("'", "''") & "'", True)
            Return dv IsNot Nothing AndAlso dv.Count > 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the tables in a fixed order and stops at the first one holding data. SYSINFO and PHYS
    ''' count only rows with meaningful fields filled; the other tables count any row. A missing
    ''' table is skipped, and an exception anywhere returns False.
    ''' </summary>
    Private Function HasExistingPracticeData() As Boolean
        Try
            If DS.CheckIfTableExists("SYSINFO", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM SYSINFO WHERE TRIM(IFNULL(NAME,''))<>'' OR TRIM(IFNULL(ADDRESS1,''))<>'' OR TRIM(IFNULL(PHONE,''))<>'' OR TRIM(IFNULL(EMAIL,''))<>''") > 0 Then Return True
            If DS.CheckIfTableExists("FACILITY", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM FACILITY") > 0 Then Return True
            If DS.CheckIfTableExists("PHYS", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM PHYS WHERE PROVIDER<>0 OR TRIM(IFNULL(PROVNPI,''))<>'' OR TRIM(IFNULL(LNAME,''))<>'' OR TRIM(IFNULL(FNAME,''))<>''") > 0 Then Return True
            If DS.CheckIfTableExists("PROCCODE", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM PROCCODE") > 0 Then Return True
            If DS.CheckIfTableExists("PHYSFEES", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM PHYSFEES") > 0 Then Return True
            If DS.CheckIfTableExists("PATIENT1", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM PATIENT1") > 0 Then Return True
            If DS.CheckIfTableExists("PATIENT2", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM PATIENT2") > 0 Then Return True
            If DS.CheckIfTableExists("CLAIMS", False) AndAlso DM.GetDataCount("SELECT COUNT(*) FROM CLAIMS") > 0 Then Return True
        Catch
        End Try

        Return False
    End Function

    Private Sub ClearEvaluationStartupIntent()
        EvaluationLoginDatabaseName = ""
        EvaluationLoginPersistSelection = False
        EvaluationStartupMode = EvaluationStartupIntent.None
    End Sub

    ''' <summary>
    ''' Does nothing unless the pending intent is SetupPractice. Every path that passes that check
    ''' clears the intent, so the wizard is offered at most once per intent. Returns True only when
    ''' the database is already fully ready or the wizard was shown; the stopwatch only times the
    ''' trace messages.
    ''' </summary>
    Private Function RunPendingEvaluationSetupPracticeWizard() As Boolean
        If EvaluationStartupMode <> EvaluationStartupIntent.SetupPractice Then Return False

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            tr("Evaluation setup intent: routing start")

            If SamplePracticeGuard.IsSamplePractice Then
                tr("Evaluation setup intent: cleared for Sample Practice at " & sw.ElapsedMilliseconds.ToString & " ms")
                ClearEvaluationStartupIntent()
                Return False
            End If

            If String.Compare(DbName.Trim, "allmeddata", True) <> 0 Then
                tr("Evaluation setup intent: cleared because current database is not allmeddata at " & sw.ElapsedMilliseconds.ToString & " ms")
                ClearEvaluationStartupIntent()
                Return False
            End If

            If String.Compare(SamplePracticeGuard.CurrentDatabaseIdentity.DatabaseType, "PRACTICE", True) <> 0 Then
                tr("Evaluation setup intent: cleared because identity is not PRACTICE at " & sw.ElapsedMilliseconds.ToString & " ms")
                ClearEvaluationStartupIntent()
                Return False
            End If

            ' Existing data means setup is already done, so the first-run flag is also persisted
            ' here.
            If HasExistingPracticeData() Then
                tr("Evaluation setup intent: skipped because practice setup/data already exists at " & sw.ElapsedMilliseconds.ToString & " ms")
                SetFirstRunCompleted(True)
                ClearEvaluationStartupIntent()
                Return False
            End If

            Dim readinessLoadStep As Long = sw.ElapsedMilliseconds
            Dim status As OnboardingReadinessStatus = OnboardingReadinessService.LoadCurrent()
            tr("Evaluation setup intent: readiness loaded in " & (sw.ElapsedMilliseconds - readinessLoadStep).ToString & " ms")

            If status Is Nothing Then
                ClearEvaluationStartupIntent()
                Return False
            End If

            If status.Percent >= 100 Then
                tr("Evaluation setup intent: database already ready at " & sw.ElapsedMilliseconds.ToString & " ms")
                ClearEvaluationStartupIntent()
                Return True
            End If

            ' The wizard opens at the first incomplete step rather than at the start.
            Dim firstIncompleteStep As Integer = OnboardingReadinessService.GetFirstIncompleteSetupStep(status)
            tr("Evaluation setup intent: opening First Time Setup step " & firstIncompleteStep.ToString & " at " & sw.ElapsedMilliseconds.ToString & " ms")
            ' The wait cursor covers constructing the onboarding form and is reset before the
            ' modal dialog; the Finally block restores it on every exit path.
            Cursor.Current = Cursors.WaitCursor

            Using onboarding As New FrOnboarding(firstIncompleteStep)
                Cursor.Current = Cursors.Default
                onboarding.ShowDialog()
            End Using

            tr("Evaluation setup intent: wizard closed at " & sw.ElapsedMilliseconds.ToString & " ms")
            ClearEvaluationStartupIntent()
            Return True
        Catch ex As Exception
            tr("Evaluation setup intent failed: " & ex.Message)
            ClearEvaluationStartupIntent()
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Hidden for the sample practice, after a dismissal, at 100% readiness, or once any claim is
    ''' older than a week. A null readiness status does not hide the card, and errors hide it.
    ''' </summary>
    Friend Function ShouldShowOnboardingProgressCard() As Boolean
        Try
            If SamplePracticeGuard.IsSamplePractice Then Return False
            If IsOnboardingProgressDismissed() Then Return False

            Dim status As OnboardingReadinessStatus = OnboardingReadinessService.LoadCurrent()
            If status IsNot Nothing AndAlso status.Percent >= 100 Then Return False

            If HasClaimOlderThanOneWeek() Then Return False

            Return True
        Catch
            Return False
        End Try
    End Function

    Friend Function ShouldShowTrialCountdownNotice() As Boolean
        Return GetTrialCountdownNoticeText().Trim.Length > 0
    End Function

    ''' <summary>
    ''' Returns text only for an unregistered evaluation whose stage shows a countdown and does not
    ''' require registration, because the gate dialog handles that stage. Otherwise, and on errors,
    ''' it returns an empty string.
    ''' </summary>
    Friend Function GetTrialCountdownNoticeText() As String
        Try
            If LC Is Nothing OrElse Not LC.IsEvaluationLicense() Then Return ""

            Dim state As TrialRegistrationState = TrialRegistrationManager.LoadState(TrialRegistrationManager.GetInstallationMachineIdentifier(LicenseMachineCode), pcFullVersion)
            If state.Registered Then Return ""

            Dim stage As TrialRegistrationStage = TrialRegistrationManager.GetEffectiveTrialStage(LC.RemainingUsageDays, DemoModeDays, LC.IsEvaluationExpired(), state)
            If stage.RequiresRegistration OrElse Not stage.ShouldShowCountdownNotice Then Return ""

            Return stage.CountdownNoticeText
        Catch
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Follows the same checks as GetTrialCountdownNoticeText, returning 0 wherever that returns an
    ''' empty string.
    ''' </summary>
    Friend Function GetTrialCountdownNoticeLevel() As Integer
        Try
            If LC Is Nothing OrElse Not LC.IsEvaluationLicense() Then Return 0

            Dim state As TrialRegistrationState = TrialRegistrationManager.LoadState(TrialRegistrationManager.GetInstallationMachineIdentifier(LicenseMachineCode), pcFullVersion)
            If state.Registered Then Return 0

            Dim stage As TrialRegistrationStage = TrialRegistrationManager.GetEffectiveTrialStage(LC.RemainingUsageDays, DemoModeDays, LC.IsEvaluationExpired(), state)
            If stage.RequiresRegistration OrElse Not stage.ShouldShowCountdownNotice Then Return 0

            Return stage.CountdownNoticeLevel
        Catch
        End Try

        Return 0
    End Function

    Private Function HasClaimOlderThanOneWeek() As Boolean
        Try
            If Not DS.CheckIfTableExists("CLAIMS", False) Then Return False
            ' A claim counts when either FILEDATE or DOS is before today minus seven days, using
            ' the database server's current date; errors count as no such claim.
            Return DM.GetDataCount("SELECT COUNT(*) FROM CLAIMS WHERE (FILEDATE IS NOT NULL AND FILEDATE < DATE_SUB(CURDATE(), INTERVAL 7 DAY)) OR (DOS IS NOT NULL AND DOS < DATE_SUB(CURDATE(), INTERVAL 7 DAY))") > 0
        Catch
        End Try

        Return False
    End Function

End Module
