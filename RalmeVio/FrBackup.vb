' Backs up and restores the application's MySQL database from a form. A backup starts an
' asynchronous MySqlBackup export into a temp file. Its progress and completion events arrive off
' the UI thread and are marshalled back with Invoke. When the export completes, the dump is
' zipped, with a password if one is given, into the backup folder. A restore picks a zip, asks for
' passwords until one opens it, extracts it, drops and recreates the database and runs the dump
' synchronously before closing the main form. The field mb doubles as the busy flag: it is set
' while an export runs and cleared only by ClearOperationData.
Imports MySql.Data.MySqlClient
Imports Ionic.Zip

Public Class FrBackup

    Private Const ENABLE_CLOUD_BACKUP_PANEL As Boolean = False
    ''' <summary>
    ''' Non-Nothing means an operation is in flight: both click handlers refuse to start while it is
    ''' set, and the command-line constructor waits for it to become Nothing.
    ''' </summary>
    Private WithEvents mb As MySqlBackup
    ''' <summary>
    ''' Throttle for progress updates: the report methods only touch controls while this is True and
    ''' then clear it, and each RefreshTimer tick sets it again; updates at 99% or more pass
    ''' regardless.
    ''' </summary>
    Private HighTimeForGuiRefresh As Boolean = True
    ''' <summary>
    ''' Held in cpt so cancel and cleanup know which cancel call and which event handlers apply.
    ''' </summary>
    Private Enum CurrentProcessType
        [Export]
        [Import]
        None
    End Enum
    ''' <summary>
    ''' Chosen from the newest CLOUDBACKUPLOG row by RefreshCloudBackupPanel; it decides which
    ''' message BtProtectData shows.
    ''' </summary>
    Private Enum CloudBackupPanelState
        NotActive
        ProtectedState
        Failed
    End Enum
    ''' <summary>
    ''' Sent as SET GLOBAL max_allowed_packet on the server connection before the database is
    ''' dropped and recreated.
    ''' </summary>
    Private Const RestoreMaxAllowedPacket As Integer = 1073741824
    ''' <summary>
    ''' Passed to the exporter as ExportInfo.MaxSqlLength.
    ''' </summary>
    Private Const BackupMaxSqlLength As Integer = 1048576

    Private cpt As CurrentProcessType = FrBackup.CurrentProcessType.None
    ''' <summary>
    ''' During a backup this holds the target path, whose extension is swapped for .zip on save.
    ''' During a restore it first holds the chosen zip and then the path of the last extracted
    ''' entry, which is the dump that gets run and deleted.
    ''' </summary>
    Private file2Zip As String = ""


    ' BACKUP on the command line: the backup the Backup button makes, run to its end without showing the window.
    Public Sub New(ByVal IsBackup As Boolean)
        ' Runs the normal constructor first, so the controls exist and the backup path is
        ' defaulted before the backup starts.
        Me.New()
        If Not IsBackup Then Return
        ' Reading Handle creates the window handle, so InvokeRequired and Invoke in the completion
        ' callbacks can work although the form is never shown.
        Dim h As IntPtr = Me.Handle
        btBackup_Click(Me, EventArgs.Empty)
        ' Pumps messages so the export thread's Invoke calls can run here. The loop ends once
        ' ClearOperationData sets mb to Nothing, which also happens when the export fails to
        ' start.
        While Not (mb Is Nothing)
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub
    ''' <summary>
    ''' Dump file in the system temp folder; it is zipped and then deleted on successful completion.
    ''' </summary>
    Private tmpFilePath As String = ""
    Private CurrentCloudBackupState As CloudBackupPanelState = CloudBackupPanelState.NotActive

    Public Sub New()
        InitializeComponent()
        ' A blank or whitespace-only path falls back to a Backup folder, concatenated directly
        ' onto ExePath.
        If (Main.BackupPath.Trim.Length = 0) Then
            Main.BackupPath = Main.ExePath & "Backup\"
        End If
        LbBackupPath.Text = Main.BackupPath
        Lb1.Text = String.Format("(your current database is : {0})", Main.DbName)
        DisableCloudBackupPanel()
    End Sub

    Private Sub InitializeCloudBackupFoundation()
    End Sub

    ''' <summary>
    ''' Guarded because the group box may not have been created.
    ''' </summary>
    Private Sub DisableCloudBackupPanel()
        If BsGroupBox3 IsNot Nothing Then
            BsGroupBox3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Creates the log table if absent; its columns are the ones GetLatestCloudBackupLog selects.
    ''' </summary>
    Private Sub EnsureCloudBackupLogTable()
        Dim Sql As String = "CREATE TABLE IF NOT EXISTS CLOUDBACKUPLOG (" & _
                            "ID INT AUTO_INCREMENT PRIMARY KEY, " & _
                            "BACKUPDATE DATETIME NOT NULL, " & _
                            "STATUS VARCHAR(20) NOT NULL, " & _
                            "FILENAME VARCHAR(255), " & _
                            "FILESIZE BIGINT, " & _
                            "MESSAGE TEXT" & _
                            ")"
        Main.DM.Execute(Sql)
    End Sub

    ''' <summary>
    ''' Returns the row with the newest BACKUPDATE, or Nothing when the query gives no view or no
    ''' rows.
    ''' </summary>
    Private Function GetLatestCloudBackupLog() As DataRow
        Dim Sql As String = "SELECT BACKUPDATE, STATUS, FILENAME, FILESIZE, MESSAGE " & _
                            "FROM CLOUDBACKUPLOG " & _
                            "ORDER BY BACKUPDATE DESC LIMIT 1"
        Dim dv As DataView = Main.DM.GetData(Sql)
        If dv Is Nothing OrElse dv.Count = 0 Then
            Return Nothing
        End If
        Return dv(0).Row
    End Function

    ''' <summary>
    ''' Resets text and layout to fixed positions, then picks the state. No row gives NotActive.
    ''' SUCCESS gives Protected and FAILED gives Failed. Any other status gives Protected, with the
    ''' status shown in proper case; for example " partial " becomes PARTIAL after Trim(UCase), then
    ''' partial, then "Partial".
    ''' </summary>
    Private Sub RefreshCloudBackupPanel()
        Dim LastLog As DataRow = GetLatestCloudBackupLog()
        Dim StatusValue As String = ""
        Dim LastBackupText As String = "Last Backup: Never"
        Dim StatusDisplay As String = ""

        Label11.Text = "RalmeVio PM Cloud Backup"
        Label12.Text = LastBackupText
        Label13.Text = "Automatic daily offsite backup of your RalmeVio PM data."
        Label14.Visible = False
        Label15.Visible = False
        Label16.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        PictureBox6.Visible = False
        Label19.Location = New Point(72, 52)
        Label12.Location = New Point(72, 74)
        Label13.Location = New Point(72, 98)
        Label13.Size = New Size(320, 34)
        BtProtectData.Location = New Point(415, 86)
        BtProtectData.Size = New Size(126, 36)

        If LastLog Is Nothing Then
            CurrentCloudBackupState = CloudBackupPanelState.NotActive
            StatusDisplay = "Not Active"
            BtProtectData.Text = "Start Free Trial"
            Label19.ForeColor = Color.Firebrick
        Else
            StatusValue = Trim(UCase(CStr(LastLog("STATUS"))))
            If StatusValue = "SUCCESS" Then
                CurrentCloudBackupState = CloudBackupPanelState.ProtectedState
                StatusDisplay = "Protected"
                LastBackupText = "Last Backup: " & CDate(LastLog("BACKUPDATE")).ToString("MM/dd/yyyy hh:mm tt") & " - Successful"
                BtProtectData.Text = "View Backups"
                Label19.ForeColor = Color.MediumSeaGreen
            ElseIf StatusValue = "FAILED" Then
                CurrentCloudBackupState = CloudBackupPanelState.Failed
                StatusDisplay = "Backup Failed"
                LastBackupText = "Last Backup: " & CDate(LastLog("BACKUPDATE")).ToString("MM/dd/yyyy hh:mm tt") & " - Failed"
                BtProtectData.Text = "View Details"
                Label19.ForeColor = Color.OrangeRed
            Else
                CurrentCloudBackupState = CloudBackupPanelState.ProtectedState
                StatusDisplay = "Protected"
                LastBackupText = "Last Backup: " & CDate(LastLog("BACKUPDATE")).ToString("MM/dd/yyyy hh:mm tt") & " - " & StrConv(LCase(StatusValue), VbStrConv.ProperCase)
                BtProtectData.Text = "View Backups"
                Label19.ForeColor = Color.MediumSeaGreen
            End If
        End If

        Label19.Text = "Status: " & StatusDisplay
        Label12.Text = LastBackupText
    End Sub
    ''' <summary>
    ''' Starts the export and returns at once; the rest of the work happens in
    ''' ReportExportCompleted.
    ''' </summary>
    Private Sub btBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backup.Click
        'Backup to a .SQL file
        If Not (mb Is Nothing) Then
            MsgBox("Error. Can't start backup while another process is in progress.", MsgBoxStyle.Exclamation, "")
            Return
        End If

        Dim backupFile As String = ""
        ' The name is the trimmed, uppercased database name plus a yyyyMMdd_HHmmss stamp; for
        ' example, database " demo " gives DEMO_ followed by the stamp and .melvenia.
        backupFile = Main.BackupPath & Main.DbName.ToUpper.Trim & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".melvenia"
        tmpFilePath = System.IO.Path.GetTempPath & Main.DbName.ToUpper.Trim & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".melvenia"
        file2Zip = backupFile
        ProgressBar1.Value = 0
        LbStatus.Text = "Backing up your data, please wait ... "
        ' Assigning mb marks the form busy; ResetButtons below then disables all three buttons.
        mb = New MySqlBackup()
        mb.Connection = Main.DM.GetNewConnection(Main.DbName)

        mb.ExportInfo.FileName = tmpFilePath

        '===set to true if you want to run in a separate thread===
        mb.ExportInfo.AsynchronousMode = True
        mb.ExportInfo.MaxSqlLength = BackupMaxSqlLength
        AddHandler mb.ExportProgressChanged, AddressOf mb_ExportProgressChanged
        AddHandler mb.ExportCompleted, AddressOf mb_ExportCompleted

        cpt = FrBackup.CurrentProcessType.Export
        ResetButtons()
        Try
            ' In asynchronous mode Export returns immediately and the outcome comes through
            ' ExportCompleted. If starting fails, ClearOperationData disposes mb and re-enables
            ' the buttons.
            mb.Export()
            RefreshTimer.Start()
        Catch ex As Exception
            RefreshTimer.Stop()
            MsgBox("Error occured while starting export process: " & ex.Message, MsgBoxStyle.Exclamation, "")
            ClearOperationData(True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs entirely on the UI thread: it picks the file, checks the password, extracts the dump,
    ''' then restores it through RestoreSqlDump.
    ''' </summary>
    Private Sub btRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles restore.Click
        'Restore from a .SQL file
        Dim Pwd As String = ""

        If Not (mb Is Nothing) Then
            MsgBox("Error. Can't start restore while another process is in progress.", MsgBoxStyle.Exclamation, "")
            Return
        End If
        Dim backupFile As String = ""
        Using opf As New System.Windows.Forms.OpenFileDialog
            opf.Filter = "MELVENIA Backup (*.zip)|*.zip|All Files |*.*"
            opf.Multiselect = False
            opf.InitialDirectory = Me.LbBackupPath.Text
            If (opf.ShowDialog <> System.Windows.Forms.DialogResult.OK) Then
                Return
            End If
            backupFile = opf.FileName
            file2Zip = backupFile
            ' Returns without a message when no existing file was chosen.
            If (backupFile Is Nothing OrElse String.IsNullOrEmpty(backupFile.Trim) OrElse Not System.IO.File.Exists(backupFile)) Then
                Return
            End If
        End Using

        Me.ProgressBar1.Value = 0
        '========================
        Dim InvalidPwd As Boolean = False
        Dim IsFirstTime As Boolean = True
        Dim zp As ZipFile
        ' The first check uses an empty password, so an unencrypted zip passes at once. After
        ' that, FrBackupPassword is asked, and a blank answer aborts the restore. "Wrong Password"
        ' appears only from the second failed check on; for example, an empty check fails, then
        ' one bad entry fails, and only then is the message shown before the next prompt.
        While True
            If ZipFile.CheckZipPassword(file2Zip, Pwd) Then
                InvalidPwd = False
                Exit While
            End If
            If (InvalidPwd And Not IsFirstTime) Then
                MsgBox("Wrong Password! Please try again.")
            End If
            InvalidPwd = True

            Dim frPwd As New FrBackupPassword
            frPwd.ShowDialog()
            Pwd = frPwd.Pwd
            If (Pwd.Trim.Length = 0) Then Exit Sub

            IsFirstTime = False
        End While
        zp = New ZipFile(file2Zip)
        '========================
        Dim e1 As ZipEntry = New ZipEntry
        ' Each entry's full target path must start with the temp folder or the entry is refused.
        ' Any failure here shows the message, disposes the zip and abandons the restore.
        Dim extractDir As String = System.IO.Path.GetFullPath(System.IO.Path.GetTempPath())
        For Each e1 In zp.Entries
            Try
                Me.LbStatus.Text = "Extracting your data, please wait ..."
                Dim entryTarget As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(extractDir, e1.FileName))
                If Not entryTarget.StartsWith(extractDir, StringComparison.OrdinalIgnoreCase) Then
                    Throw New System.IO.IOException("Invalid entry name in backup file: " & e1.FileName)
                End If
                e1.Password = Pwd
                e1.Extract(System.IO.Path.GetTempPath(), ExtractExistingFileAction.OverwriteSilently)
                ' Backups are written with their single entry at the zip root, so file2Zip ends up
                ' as the extracted dump's path.
                file2Zip = System.IO.Path.GetTempPath() & e1.FileName
            Catch ex As Exception
                MsgBox(ex.Message)
                zp.Dispose()
                Exit Sub
            End Try
        Next
        zp.Dispose()
        '========================
        Try
            ' Buttons stay disabled and the wait cursor shows for the whole synchronous restore;
            ' Finally restores them whatever the outcome.
            backup.Enabled = False
            restore.Enabled = False
            BtCancel.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            LbStatus.Text = "Restoring your data, please wait ... "
            lb_Progress.Text = "Progress 0%"
            ProgressBar1.Value = 0
            ' Restore the SQL dump
            RestoreSqlDump(file2Zip)
            Me.ProgressBar1.Value = 100
            Me.lb_Progress.Text = "Progress 100%"
            Me.LbStatus.Text = "Restore Completed"
            ' Delete the temp Backup file
            If (System.IO.File.Exists(file2Zip)) Then
                System.IO.File.Delete(file2Zip)
            End If

            ' Only after a successful restore is a rerun flagged and the main form closed; on an
            ' exception the application keeps running and the extracted dump is left in temp.
            Main.IsNeedReRun = True
            oFrMain.CloseMELVENIA()
        Catch ex As Exception
            Me.LbStatus.Text = "Restore Error " & ex.ToString
            Me.lb_Progress.Text = "Restore process was interrupted by an exception."
            MsgBox("Restore failed:" & vbCr & vbCr & ex.ToString, MsgBoxStyle.Exclamation, C_MED)
        Finally
            Me.Cursor = Cursors.Default
            backup.Enabled = True
            restore.Enabled = True
            BtCancel.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while an operation is running. It stops the timer, disables Cancel and asks the
    ''' exporter to cancel; the completed event then reports Canceled and ClearOperationData
    ''' re-enables the buttons.
    ''' </summary>
    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        If Not (mb Is Nothing) Then
            If Not cpt = FrBackup.CurrentProcessType.None Then
                RefreshTimer.Stop()

                BtCancel.Enabled = False
                If cpt = FrBackup.CurrentProcessType.Export Then
                    lb_Progress.Text = "Canceling backup process..."
                    mb.CancelExport()
                ElseIf cpt = FrBackup.CurrentProcessType.Import Then
                    lb_Progress.Text = "Canceling restore process..."
                    mb.CancelImport()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The guard is checked first. The message shown then depends on the state last set by
    ''' RefreshCloudBackupPanel.
    ''' </summary>
    Private Sub BtProtectData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProtectData.Click
        If Not SamplePracticeGuard.AssertOutboundAllowed("Cloud backup") Then
            Return
        End If

        Select Case CurrentCloudBackupState
            Case CloudBackupPanelState.NotActive
                MsgBox("RalmeVio PM Cloud Backup protects your data automatically with secure offsite backups. Please contact RalmeVio PM Support to start your free trial and activate this feature." & vbCrLf & vbCrLf & "800-555-0100" & vbCrLf & "support@pm-vendor.example", MsgBoxStyle.Information, "RalmeVio PM Cloud Backup")
            Case CloudBackupPanelState.ProtectedState
                MsgBox("Cloud backup history will be available here soon. RalmeVio PM Cloud Backup keeps the last 14 cloud backups for recovery.", MsgBoxStyle.Information, "RalmeVio PM Cloud Backup")
            Case CloudBackupPanelState.Failed
                MsgBox("Cloud backup details will be available here soon. Please contact RalmeVio PM Support if you need immediate help reviewing a failed backup.", MsgBoxStyle.Exclamation, "RalmeVio PM Cloud Backup")
        End Select
    End Sub
    ''' <summary>
    ''' Stops and restarts only while mb is set, so each tick reopens the progress throttle and the
    ''' timer stays stopped once the operation is cleared.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        RefreshTimer.Stop()
        If Not mb Is Nothing Then
            HighTimeForGuiRefresh = True
            RefreshTimer.Start()
        End If
    End Sub
    Private Sub mb_ExportCompleted(ByVal sender As Object, ByVal e As ExportCompleteArg)

        ReportExportCompleted(e)
    End Sub
    Private Delegate Sub ReportExportCompletedInvoker(ByVal e As ExportCompleteArg)

    ''' <summary>
    ''' Re-enters itself on the UI thread through Invoke. A zip is built only for a Completed
    ''' export. The temp dump is added at the root, encrypted with AES-256 under the trimmed TxPwd
    ''' text when that is not blank, and the temp file is then deleted. Every outcome ends in
    ''' ClearOperationData, which also releases the command-line constructor's wait loop.
    ''' </summary>
    Private Sub ReportExportCompleted(ByVal e As ExportCompleteArg)
        If Me.InvokeRequired Then
            Me.Invoke(New ReportExportCompletedInvoker(AddressOf ReportExportCompleted), e)
            Return
        End If

        RefreshTimer.Stop()
        If e.CompletedType = ExportCompleteArg.CompleteType.Canceled Then
            lb_Progress.Text = "Backup process was canceled."
        ElseIf e.CompletedType = ExportCompleteArg.CompleteType.Exception Then
            lb_Progress.Text = "Backup process was interrupted by an exception."
            MsgBox(e.Error.Message)
        End If

        Dim mysqllog As String = ""
        If e.Error IsNot Nothing Then
            mysqllog = e.Error.ToString
        End If

        If e.CompletedType = ExportCompleteArg.CompleteType.Completed Then
            Dim zip As ZipFile = New ZipFile

            If TxPwd.Text.Trim.Length > 0 Then
                Dim ze As ZipEntry = zip.AddFile(tmpFilePath, "")
                ze.Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes256
                ze.Password = TxPwd.Text.Trim
            Else
                zip.AddFile(tmpFilePath, "")
            End If

            LbStatus.Text = "Compressing your data into a zip file"

            zip.Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes256
            ' ChangeExtension swaps .melvenia for .zip; for example, Backup\DEMO_stamp.melvenia is
            ' saved as Backup\DEMO_stamp.zip.
            zip.Save(System.IO.Path.ChangeExtension(file2Zip, ".zip"))
            ' Recorded as text in MM/dd/yyyy hh:mm form, a 12-hour clock without an AM/PM marker.
            Main.DM.Execute("UPDATE SYSINFO SET LASTBACKUP = '" & Now.ToString("MM/dd/yyyy hh:mm") & "'")

            If System.IO.File.Exists(tmpFilePath) Then
                System.IO.File.Delete(tmpFilePath)
            End If
        End If

        ' The status shows the completion type name followed directly by any error text.
        LbStatus.Text = "Backup " & e.CompletedType.ToString & mysqllog
        ClearOperationData(True)
    End Sub
    Private Sub mb_ExportProgressChanged(ByVal sender As Object, ByVal e As ExportProgressArg)
        ReportExportProgress(e)
    End Sub
    Private Delegate Sub ReportExportProgressInvoker(ByVal e As ExportProgressArg)
    ''' <summary>
    ''' The throttle is checked before marshalling, so skipped events never call Invoke; 99% or more
    ''' always passes, so the final value is displayed.
    ''' </summary>
    Private Sub ReportExportProgress(ByVal e As ExportProgressArg)
        If Not (HighTimeForGuiRefresh) AndAlso Not (e.PercentageCompleted >= 99) Then Return
        If Me.InvokeRequired Then
            Me.Invoke(New ReportExportProgressInvoker(AddressOf ReportExportProgress), e)
            Return
        End If
        ProgressBar1.Value = e.PercentageCompleted
        lb_Progress.Text = "Progress " & e.PercentageCompleted.ToString & "%"
        HighTimeForGuiRefresh = False
    End Sub

    Private Sub mb_ImportCompleted(ByVal sender As Object, ByVal e As ImportCompleteArg)
        ReportImportCompleted(e)
    End Sub
    Private Delegate Sub ReportImportCompletedInvoker(ByVal e As ImportCompleteArg)

    ''' <summary>
    ''' On the UI thread, it deletes the dump only for a Completed import. In every case it clears
    ''' the operation, flags a rerun and closes the main form.
    ''' </summary>
    Private Sub ReportImportCompleted(ByVal e As ImportCompleteArg)
        If Me.InvokeRequired Then
            Me.Invoke(New ReportImportCompletedInvoker(AddressOf ReportImportCompleted), e)
            Return
        End If

        RefreshTimer.Stop()
        If e.CompletedType = ImportCompleteArg.CompleteType.Canceled Then
            lb_Progress.Text = "Restore process was canceled."
        ElseIf e.CompletedType = ImportCompleteArg.CompleteType.Exception Then
            lb_Progress.Text = "Restore process was interrupted by an exception."
        End If

        Dim mysqllog As String = ""
        If Not (e.LastError Is Nothing) Then
            mysqllog = e.LastError.ToString
        End If

        If e.CompletedType = ImportCompleteArg.CompleteType.Completed Then
            ' Delete the temp Backup file
            If (System.IO.File.Exists(file2Zip)) Then
                System.IO.File.Delete(file2Zip)
            End If
        End If

        LbStatus.Text = "Restore " & e.CompletedType.ToString & mysqllog
        ClearOperationData(True)
        Main.IsNeedReRun = True
        oFrMain.CloseMELVENIA()
    End Sub
    Private Sub mb_ImportProgressChanged(ByVal sender As Object, ByVal e As ImportProgressArg)
        ReportImportProgress(e)
    End Sub
    Private Delegate Sub ReportImportProgressInvoker(ByVal e As ImportProgressArg)
    ''' <summary>
    ''' Uses the same throttle and 99% rule as ReportExportProgress.
    ''' </summary>
    Private Sub ReportImportProgress(ByVal e As ImportProgressArg)
        If Not (HighTimeForGuiRefresh) AndAlso Not (e.PercentageCompleted >= 99) Then Return
        If Me.InvokeRequired Then
            Me.Invoke(New ReportImportProgressInvoker(AddressOf ReportImportProgress), e)
            Return
        End If
        ProgressBar1.Value = e.PercentageCompleted
        lb_Progress.Text = "Progress " & e.PercentageCompleted.ToString & "%"
        HighTimeForGuiRefresh = False
    End Sub

    ''' <summary>
    ''' The application's connection is closed first. A server-level connection raises the packet
    ''' limit and drops and recreates the database. Pools are then cleared so no pooled connection
    ''' from before the drop is reused. Finally the whole dump file runs as one MySqlScript on a
    ''' fresh connection to the new database. Exceptions reach btRestore_Click's Catch.
    ''' </summary>
    Private Sub RestoreSqlDump(ByVal dumpFile As String)
        SamplePracticeGuard.Clear()
        Main.DM.CloseConnection()

        Using conn As New MySqlConnection(GetRestoreServerConnectionString())
            conn.Open()
            SetRestoreMaxAllowedPacket(conn)

            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS `" & GetSafeDatabaseName(Main.DbName) & "`", conn)
                cmd.ExecuteNonQuery()
            End Using

            Using cmd As New MySqlCommand("CREATE DATABASE `" & GetSafeDatabaseName(Main.DbName) & "`", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using

        MySqlConnection.ClearAllPools()

        Using conn As MySqlConnection = Main.DM.GetNewConnection(Main.DbName)
            Dim script As New MySqlScript(conn, System.IO.File.ReadAllText(dumpFile))
            script.Execute()
        End Using
    End Sub

    Private Sub SetRestoreMaxAllowedPacket(ByVal conn As MySqlConnection)
        Using cmd As New MySqlCommand("SET GLOBAL max_allowed_packet = " & RestoreMaxAllowedPacket.ToString, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Names no database, so the connection opens even when the database is missing or about to be
    ''' dropped.
    ''' </summary>
    Private Function GetRestoreServerConnectionString() As String
        Return "server=" & Main.DbServer & ";" & _
               "user id=" & Main.DbUserId & ";" & _
               "password=" & Main.DbPassWord & ";" & _
               "pooling=" & Main.DbPooling & ";" & _
               "port=" & Main.DbPort & ";" & _
               "Connection Timeout=20;default command timeout=240;Convert Zero Datetime=True;"
    End Function

    ''' <summary>
    ''' Doubles backticks so the name can sit inside a backtick-quoted identifier; for example, a`b
    ''' becomes a``b.
    ''' </summary>
    Private Function GetSafeDatabaseName(ByVal databaseName As String) As String
        Return databaseName.Replace("`", "``")
    End Function

    ''' <summary>
    ''' Detaches the handlers that match cpt, then disposes and clears mb. It then resets cpt,
    ''' reopens the progress throttle and optionally re-enables the buttons.
    ''' </summary>
    Private Sub ClearOperationData(ByVal ContinueWithResetButtons As Boolean)
        If Not (mb Is Nothing) Then
            If cpt = FrBackup.CurrentProcessType.Export Then
                RemoveHandler mb.ExportProgressChanged, AddressOf mb_ExportProgressChanged
                RemoveHandler mb.ExportCompleted, AddressOf mb_ExportCompleted
            ElseIf cpt = FrBackup.CurrentProcessType.Import Then
                RemoveHandler mb.ImportProgressChanged, AddressOf mb_ImportProgressChanged
                RemoveHandler mb.ImportCompleted, AddressOf mb_ImportCompleted
            End If
            mb.Dispose()
            mb = Nothing
        End If
        cpt = FrBackup.CurrentProcessType.None
        HighTimeForGuiRefresh = True
        If (ContinueWithResetButtons) Then ResetButtons()
    End Sub

    ''' <summary>
    ''' All three buttons are enabled exactly when no operation holds mb.
    ''' </summary>
    Private Sub ResetButtons()
        backup.Enabled = (mb Is Nothing)
        restore.Enabled = (mb Is Nothing)
        BtCancel.Enabled = (mb Is Nothing)
    End Sub

    ''' <summary>
    ''' A trailing backslash is ensured because backup file names are concatenated directly onto
    ''' this path.
    ''' </summary>
    Private Sub LbChangePath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LbChangePath.LinkClicked
        Using fb As New FolderBrowserDialog()
            If fb.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
            If fb.SelectedPath.EndsWith("\") Then
                LbBackupPath.Text = fb.SelectedPath
            Else
                LbBackupPath.Text = fb.SelectedPath & "\"
            End If
            Main.BackupPath = LbBackupPath.Text.Trim
        End Using
    End Sub


    ''' <summary>
    ''' Loads the INI file, sets BACKUPPATH to the label's path and writes the file back when the
    ''' form closes.
    ''' </summary>
    Private Sub FrBackup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim IniF As New FileIni
        IniF.LoadINI(Main.IniFilePath & Main.IniFile)
        IniF.SetValue("BACKUPPATH", LbBackupPath.Text)
        IniF.SaveINI(Main.IniFilePath & Main.IniFile)
    End Sub


End Class
