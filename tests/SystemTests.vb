' Drives the program's system functions end to end against a live MySQL database: backup and
' restore, connection settings, type lists, licensing, user rights, reindex, command-line
' switches, imports, exports, archive and options. Most tests open the main window with
' App.OpenMain, clear recorded answers with App.ClearAnswers, register App.OnForm handlers for the
' dialogs they expect, and only then click a menu item or button, because those dialogs open
' modally and block. Each handler returns True once it recognises its form, often queuing a button
' click with BeginInvoke so it runs inside the dialog's own message loop. Messages the program
' would show are collected in App.Messages and asserted at the end. Several tests reset shared
' flags, conf.ini or inserted rows before returning so later tests in the class see the same
' practice.
Imports System.IO
Imports RalmeVio
Imports Xunit

''' <summary>Security, system, import/export and the command line.</summary>
Public Class SystemTests

    ''' <summary>
    ''' Folder of the test assembly, where the host process reads conf.ini and where the
    ''' command-line backup's Backup folder is checked.
    ''' </summary>
    Private Shared Function ExeFolder() As String
        Return Path.GetDirectoryName(GetType(SystemTests).Assembly.Location)
    End Function

    ''' <summary>Rows of each table of a database, "table=count" lines, for comparing two databases.</summary>
    Private Shared Function RowCounts(ByVal db As String) As String
        ' GROUP_CONCAT with ORDER BY gives the table names as one comma list in name order, so two
        ' databases with the same tables give the same list.
        Dim tables = CStr(TestEnv.Scalar("SELECT GROUP_CONCAT(TABLE_NAME ORDER BY TABLE_NAME) FROM information_schema.TABLES WHERE TABLE_SCHEMA='" & db.ToLower() & "'"))
        ' Each table is counted with its own query, giving for example "claims=3,users=1";
        ' backquoted names let any table name be used in the query.
        Return String.Join(",", tables.Split(","c).Select(Function(t) t & "=" & CStr(TestEnv.Scalar("SELECT COUNT(*) FROM `" & db & "`.`" & t & "`"))))
    End Function

    ''' <summary>Restores a backup zip as FrBackup's restore reads it (its SQL script run into an empty database).</summary>
    Private Shared Function RestoreInto(ByVal zipFile As String) As String
        ' A random suffix keeps the restore database and its temp folder apart from other runs.
        Dim db = "test_sys_restore_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim dir = Path.Combine(Path.GetTempPath(), db)
        Using zp = Ionic.Zip.ZipFile.Read(zipFile)
            zp.ExtractAll(dir)
        End Using
        TestEnv.Scalar("CREATE DATABASE " & db)
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(TestEnv.ServerConnectionString & "Database=" & db & ";")
            cn.Open()
            ' The first extracted file is taken as the SQL script and run whole into the new,
            ' empty database.
            Call New MySql.Data.MySqlClient.MySqlScript(cn, File.ReadAllText(Directory.GetFiles(dir)(0))).Execute()
        End Using
        ' The extraction folder is removed once the script has run; the database stays for the
        ' caller to compare and drop.
        Directory.Delete(dir, True)
        Return db
    End Function

    <Fact>
    Public Sub BackupFromTheMenuRestoresTheSameRowsIntoAnEmptyDatabase()
        App.OpenMain()
        App.ClearAnswers()
        Dim folder = RalmeVio.Main.BackupPath.Replace("\", "/")
        Directory.CreateDirectory(folder)
        ' Counting zips before and after shows exactly one new backup was written by this run.
        Dim before = Directory.GetFiles(folder, "*.zip").Length
        ' The first handler starts the backup; the second closes the dialog once its backup button
        ' is enabled again, used here as the sign that the backup finished.
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrBackup Then Return False
                       DirectCast(f, FrBackup).backup.PerformClick()
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrBackup OrElse Not DirectCast(f, FrBackup).backup.Enabled Then Return False
                       f.Close()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Backup)
        ' conf.ini is removed so tests that expect no configuration file are not affected.
        File.Delete(Path.Combine(ExeFolder(), "conf.ini"))

        ' Sorted by write time so Last() is the zip just made, even with older backups in the
        ' folder.
        Dim zips = Directory.GetFiles(folder, "*.zip").OrderBy(Function(z) File.GetLastWriteTime(z)).ToList()
        Assert.Equal(before + 1, zips.Count)
        Dim db = RestoreInto(zips.Last())
        ' Equal per-table row counts between the live and restored databases show the backup holds
        ' every row.
        Assert.Equal(RowCounts(RalmeVio.Main.DbName), RowCounts(db))
        TestEnv.Scalar("DROP DATABASE " & db)
    End Sub

    <Fact>
    Public Sub BackupOnTheCommandLineWritesTheBackupAndEnds()
        Dim folder = Path.Combine(ExeFolder(), "Backup")
        Directory.CreateDirectory(folder)
        Dim before = Directory.GetFiles(folder, "*.zip").Length
        App.WriteConf(ExeFolder(), App.DefaultDatabase)
        Dim output = TestEnv.RunHost("program", "-BACKUP")
        File.Delete(Path.Combine(ExeFolder(), "conf.ini"))

        ' The command-line backup must end without any licence message in its output.
        Assert.DoesNotContain("license", output.ToLower())
        Assert.Equal(before + 1, Directory.GetFiles(folder, "*.zip").Length)
    End Sub

    <Fact>
    Public Sub NetworkSaveWritesTheConnectionIntoConfIni()
        App.OpenMain()
        App.ClearAnswers()
        Dim ini = RalmeVio.Main.IniFilePath & RalmeVio.Main.IniFile
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrNetwork Then Return False
                       ' The save is queued with BeginInvoke so it runs after ShowDialog has
                       ' started the dialog's modal loop.
                       f.BeginInvoke(New Action(AddressOf DirectCast(f, FrNetwork).BtSave.PerformClick))
                       Return True
                   End Function)
        Using fr As New FrNetwork
            fr.ShowDialog()
        End Using
        ' Both are reset so later tests run against the default database without a rerun request.
        RalmeVio.Main.IsNeedReRun = False
        RalmeVio.Main.DbName = App.DefaultDatabase
        ' Lines are uppercased so the check does not depend on key or value case; the file writes
        ' each setting as "KEY = value".
        Dim lines = File.ReadAllLines(ini.Replace("\", "/")).Select(Function(l) l.ToUpper()).ToList()
        File.Delete(ini.Replace("\", "/"))

        Assert.Contains("SERVER = 127.0.0.1", lines)
        Assert.Contains("DATABASE = " & App.DefaultDatabase, lines)
        Assert.Contains("PORT = 3306", lines)
    End Sub

    <Fact>
    Public Sub OtherTypesAddsAState()
        App.OpenMain()
        App.ClearAnswers()
        ' Removing ZQ first keeps the test repeatable after a run that failed before its cleanup.
        App.Scalar("DELETE FROM STATES WHERE CODE='ZQ'")
        App.ClickMenu(Menu.Mn_Setup_Others)
        Dim fr = App.OpenForm(Of FrTypes)()
        Try
            Dim i = 0
            ' Steps through the type list until STATES is selected; STATES must be in the list, as
            ' an index past the end would throw.
            While fr.CmType.TextId <> "STATES"
                fr.CmType.SelectedIndex = i : i += 1
            End While
            ' Registered before BtAdd is pressed, since the edit window opens modally and fills
            ' and saves itself through this handler.
            App.OnForm(Function(f)
                           Dim ed = TryCast(f, FrTypesEdit)
                           If ed Is Nothing Then Return False
                           ed.TxCode.Text = "ZQ" : ed.TxName.Text = "Zq state"
                           f.BeginInvoke(New Action(AddressOf ed.BtSave.PerformClick))
                           Return True
                       End Function)
            fr.BtAdd.PerformClick()
        Finally
            ' Closed in Finally so a failing step does not leave the types window open for later
            ' tests.
            fr.Close()
        End Try

        Assert.Equal("Zq state", CStr(App.Scalar("SELECT NAME FROM STATES WHERE CODE='ZQ'")).Trim())
        App.Scalar("DELETE FROM STATES WHERE CODE='ZQ'")
    End Sub

    <Fact>
    Public Sub OtherTypesEditsAnInsuranceIdTypeInPlace()
        App.OpenMain()
        App.ClearAnswers()
        App.Scalar("DELETE FROM INSIDTPS WHERE CODE='ZQ'")
        App.ClickMenu(Menu.Mn_Setup_Others)
        Dim fr = App.OpenForm(Of FrTypes)()
        Try
            Dim i = 0
            While fr.CmType.TextId <> "INSIDTPS"
                fr.CmType.SelectedIndex = i : i += 1
            End While
            ' Two passes on one code: the first adds ZQ with the old name, the second finds ZQ in
            ' grid column 1 and edits that row.
            For Each name In {"Zq old", "Zq new"}
                App.OnForm(Function(f)
                               Dim ed = TryCast(f, FrTypesEdit)
                               If ed Is Nothing Then Return False
                               ed.TxCode.Text = "ZQ" : ed.TxName.Text = name
                               f.BeginInvoke(New Action(AddressOf ed.BtSave.PerformClick))
                               Return True
                           End Function)
                If name = "Zq old" Then
                    fr.BtAdd.PerformClick()
                Else
                    ' The current cell is set on the ZQ row so BtEdit opens that record rather
                    ' than another one.
                    fr.GridData.CurrentCell = fr.GridData.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value).Trim() = "ZQ").Cells(1)
                    fr.BtEdit.PerformClick()
                End If
            Next
        Finally
            fr.Close()
        End Try

        ' GROUP_CONCAT gives exactly "Zq new" only if the edit changed the row in place; a second
        ' row would give two names.
        Assert.Equal("Zq new", CStr(App.Scalar("SELECT GROUP_CONCAT(TRIM(NAME)) FROM INSIDTPS WHERE CODE='ZQ'")))
        App.Scalar("DELETE FROM INSIDTPS WHERE CODE='ZQ'")
    End Sub

    <Fact>
    Public Sub ActivationRefusesALicenceCode()
        App.OpenMain()
        App.ClearAnswers()
        ' A fresh licence object replaces the shared one for this test and is set back to Nothing
        ' after the menu click.
        RalmeVio.Main.LC = New LogicNP.CryptoLicensing.CryptoLicense
        RalmeVio.Main.CreateLicense()
        App.OnForm(Function(f)
                       Dim fr = TryCast(f, FrLicGetSerial)
                       If fr Is Nothing Then Return False
                       fr.TxLicenseCode.Text = "AAAA-BBBB-CCCC-DDDD"
                       f.BeginInvoke(New Action(AddressOf fr.BtSave.PerformClick))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       ' Cancel is pressed only once a message was recorded, that is after the
                       ' activation attempt was refused.
                       If Not TypeOf f Is FrLicGetSerial OrElse App.Messages.Count = 0 Then Return False
                       DirectCast(f, FrLicGetSerial).BtCancel.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Register)
        RalmeVio.Main.LC = Nothing

        Assert.Contains("License Activation Failed", App.Messages.Single())
        ' A refused code must not request a restart.
        Assert.False(RalmeVio.Main.IsNeedReRun)
    End Sub

    <Fact>
    Public Sub EnterpriseLicenceShowsNotValidAndGenerateRefuses()
        App.OpenMain()
        App.ClearAnswers()
        ' IsEssj is switched on only for this window and reset in Finally so later tests run
        ' without it.
        RalmeVio.Main.IsEssj = True
        Try
            Using fr As New FrEnterpriseLicense
                fr.Show()
                Dim labels = fr.Controls.OfType(Of Label)().Select(Function(l) l.Text).ToList()
                Assert.DoesNotContain("Enterprise License Valid", labels)
                ' The Generate button may sit in a group box or directly on the form, so both
                ' places are searched.
                Dim generate = fr.Controls.OfType(Of GroupBox)().SelectMany(Function(g) g.Controls.OfType(Of Button)()).Concat(fr.Controls.OfType(Of Button)()).
                    First(Function(b) b.Text.StartsWith("Generate"))
                generate.PerformClick()
                ' DoEvents lets anything queued by the click run before the window is disposed.
                Application.DoEvents()
            End Using
        Finally
            RalmeVio.Main.IsEssj = False
        End Try

        Assert.NotEmpty(App.Messages)
        Assert.DoesNotContain("Enterprise License Valid", App.Messages)
        Assert.False(EnterpriseLicenseManager.GetCurrentStatus().IsValid)
    End Sub

    Private Shared Function MenuNames(ByVal items As ToolStripItemCollection) As IEnumerable(Of String)
        ' Recursively flattens menu item names, each item followed by its whole submenu, so a
        ' rights check finds items at any depth.
        Return items.OfType(Of ToolStripMenuItem)().SelectMany(Function(i) {i.Name}.Concat(MenuNames(i.DropDownItems)))
    End Function

    <Fact>
    Public Sub UserWithoutTheSuperRightDoesNotGetTheSystemOptionsAfterLogin()
        App.OpenMain()
        App.ClearAnswers()
        ' The logged-in user's first name is kept to check later that working on other users does
        ' not replace it.
        Dim name = RalmeVio.Main.CurrentUserFirstName
        App.ClickMenu(Menu.Mn_Users)
        Dim fr = App.OpenForm(Of FrUsers)()
        App.OnForm(Function(f)
                       Dim ed = TryCast(f, FrUserEdit)
                       If ed Is Nothing Then Return False
                       ed.TxLastName.Text = "Norights" : ed.TxFirstName.Text = "Sam"
                       ed.TxLoginId.Text = "sysclerk" : ed.TxPassword.Text = "pw13"
                       ed.ChSuperUser.Checked = False : ed.ChClaim.Checked = True
                       f.BeginInvoke(New Action(AddressOf ed.BtSave.PerformClick))
                       Return True
                   End Function)
        ' Adds user sysclerk without the super-user right but with claim rights, through the
        ' handler above.
        fr.BtAdd.PerformClick()
        ' Edit refuses another user's login ID as Add does; the user keeps its own.
        App.OnForm(Function(f)
                       Dim ed = TryCast(f, FrUserEdit)
                       If ed Is Nothing Then Return False
                       ed.TxLoginId.Text = "demo"
                       f.BeginInvoke(New Action(AddressOf ed.BtSave.PerformClick))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       ' Closes the edit window only after the duplicate-login message, leaving
                       ' the stored user unchanged.
                       If Not TypeOf f Is FrUserEdit OrElse Not App.Messages.Any(Function(m) m.Contains("already exist")) Then Return False
                       f.Close()
                       Return True
                   End Function)
        ' The user row with the highest id, expected to be sysclerk, is selected for the edit.
        SetupTests.SelectRow(fr.Grid1, CInt(App.Scalar("SELECT MAX(ID) FROM USERS")))
        fr.BtEdit.PerformClick()
        fr.Close()
        Try
            ' Listing and editing other users leaves the logged-in user's name.
            Assert.Equal(name, RalmeVio.Main.CurrentUserFirstName)
            Assert.Contains(App.Messages, Function(m) m.Contains("already exist"))
            ' Logging in with the upper-cased login and password shows the new user kept its own
            ' login ID.
            Assert.True(RalmeVio.Main.SC.Login("SYSCLERK", "PW13"))
            ' A menu built for this user must offer claims but neither options nor users.
            Using mn As New Menu(App.OpenMain(), New MenuStrip, False)
                Dim names = MenuNames(mn.MnMain.Items).ToList()
                Assert.Contains("MN" & Menu.Mn_Claim, names)
                Assert.DoesNotContain("MN" & Menu.Mn_Options, names)
                Assert.DoesNotContain("MN" & Menu.Mn_Users, names)
            End Using
        Finally
            ' Logs the demo user back in even on failure, so later tests keep full rights.
            App.Login("demo", "demo")
        End Try
    End Sub

    <Fact>
    Public Sub SqlCommanderOfADeveloperUserOpensTheSqlCommanderWindow()
        App.OpenMain()
        App.ClearAnswers()
        ' The handler keeps the support window so its caption can be checked after it was closed.
        Dim opened As Form = Nothing
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrSupport Then Return False
                       opened = f
                       f.Close()
                       Return True
                   End Function)
        ' DM=191 in conf.ini: LoadIniFile makes the user a developer.
        RalmeVio.Main.IsDev = True : RalmeVio.Main.IsUser = False
        Try
            Using mn As New Menu(App.OpenMain(), New MenuStrip, False)
                App.FindMenuItem(mn.MnMain.Items, "MN" & Menu.Mn_SqlCommander).PerformClick()
            End Using
        Finally
            ' Flags go back in Finally so later menus are built for a plain user.
            RalmeVio.Main.IsDev = False : RalmeVio.Main.IsUser = True
        End Try

        ' The SQL Commander caption shows the developer-only item was in the menu and opened the
        ' support window.
        Assert.Equal("SQL Commander", opened.Text.Trim)
        Assert.Empty(App.Messages)
    End Sub

    <Fact>
    Public Sub ReindexFromTheMenuCreatesAMissingIndex()
        App.OpenMain()
        App.ClearAnswers()
        ' Each change below leaves something for reindex to repair: a dropped index, an unresolved
        ' rejection without a date, an old relationship code, and an electronic insurer with no
        ' clearinghouse.
        App.Scalar("ALTER TABLE MODIFIER DROP INDEX INDEX_MODIFIER_ID")
        ' An unresolved rejection, whose RESOLVEDDATE is empty, and a relationship row with an old code.
        App.Scalar("INSERT INTO CLAIMRESPONSEEVENTS (CLAIMID, STATUS, ISRESOLVED) VALUES ('REINDEX1', 'REJECTED', 0)")
        App.Scalar("UPDATE PATINS SET CODE = 'S1' WHERE TRIM(NAME) = 'Spouse'")
        ' An electronic insurer with no clearinghouse, while there is none.
        App.Scalar("DELETE FROM MEDICARE")
        ' The insurer's id comes from the program's key generator, and its code is built from that
        ' id, for example EL1234.
        Dim idIns = RalmeVio.Main.PK.GetNewId()
        ReportTests.Insert("INSUR", "ID", idIns, "CODE", "EL" & idIns, "NAME", "Electronic payer", "BILLTYPE", "Electronic")
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrReindex Then Return False
                       f.BeginInvoke(New Action(AddressOf DirectCast(f, FrReindex).BtOk.PerformClick))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       ' Closes the window only if reindex showed a message, which Assert.Empty
                       ' below then turns into a failure.
                       If Not TypeOf f Is FrReindex OrElse App.Messages.Count = 0 Then Return False
                       f.Close()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Reindex)

        Assert.Empty(App.Messages)
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM information_schema.statistics WHERE table_schema=DATABASE() AND index_name='INDEX_MODIFIER_ID'")))
        ' The empty date is filled with 1899-12-30, the zero day of OLE automation dates.
        Assert.Equal("1899-12-30 00:00:00", CStr(App.Scalar("SELECT CAST(RESOLVEDDATE AS CHAR) FROM CLAIMRESPONSEEVENTS WHERE CLAIMID = 'REINDEX1'")))
        ' After the code change there must still be exactly one Spouse relationship row.
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM PATINS WHERE TRIM(NAME) = 'Spouse'")))
        ' The electronic insurer must now be joined to a MEDICARE row, though the table was
        ' emptied above.
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM INSUR JOIN MEDICARE ON MEDICARE.ID = INSUR.IDMEDICARE WHERE INSUR.ID = " & idIns)))
    End Sub

    <Fact>
    Public Sub ReindexOnTheCommandLineCreatesAMissingIndex()
        App.OpenMain()
        App.Scalar("ALTER TABLE OCCUR DROP INDEX INDEX_OCCUR_ID")
        RalmeVio.Main.SetFirstRunCompleted(True)
        App.WriteConf(ExeFolder(), App.DefaultDatabase)
        Dim output = TestEnv.RunHost("program", "-REINDEX")
        File.Delete(Path.Combine(ExeFolder(), "conf.ini"))

        ' Output without "Error" and the index back in information_schema show the -REINDEX switch
        ' rebuilt it.
        Assert.DoesNotContain("Error", output)
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM information_schema.statistics WHERE table_schema=DATABASE() AND index_name='INDEX_OCCUR_ID'")))
    End Sub

    <Fact>
    Public Sub UserAndPasswordOnTheCommandLineLogIn()
        App.OpenMain()
        App.WriteConf(ExeFolder(), App.DefaultDatabase)
        ' Two host runs with one user: the right password must print "LOGIN: True" followed by the
        ' id of the first user, the wrong one "LOGIN: False".
        Dim right = TestEnv.RunHost("login", "-USER=demo", "-PWD=demo")
        Dim wrong = TestEnv.RunHost("login", "-USER=demo", "-PWD=nodemo")
        File.Delete(Path.Combine(ExeFolder(), "conf.ini"))

        Assert.Contains("LOGIN: True " & App.Scalar("SELECT ID FROM USERS ORDER BY ID LIMIT 1").ToString(), right)
        Assert.Contains("LOGIN: False", wrong)
    End Sub

    <Fact>
    Public Sub NonPaymentAlertsSavesThePatientAlertDays()
        App.OpenMain()
        App.ClearAnswers()
        App.ClickMenu(Menu.Mn_PayAlerts)
        Dim fr = App.OpenForm(Of FrClaimAlerts)()
        ' The field is found by name anywhere in the control tree; no save button is pressed, so
        ' closing the window must store the value.
        DirectCast(fr.Controls.Find("TxPatientAlertDays", True).Single(), NumericUpDown).Value = 47
        fr.Close()

        Assert.Equal(47, CInt(App.Scalar("SELECT NONPAYMENTALERTDAYS FROM SYSINFO")))
    End Sub

    <Fact>
    Public Sub InformationSavesThePracticeAndRefusesEmptyFields()
        App.OpenMain()
        App.ClearAnswers()
        App.ClickMenu(Menu.Mn_SysInfo)
        Dim fr = App.OpenForm(Of FrSysInfoEdit)()
        ' An empty company name must be refused with exactly one message naming the field, leaving
        ' the window open.
        fr.TxName.Text = ""
        fr.BtSave.PerformClick()
        Assert.Contains("Company Name", App.Messages.Single())
        fr.TxName.Text = "SYS Practice" : fr.TxContact.Text = "Ann Lee" : fr.TxEmail.Text = "ann@example.org"
        fr.TxPhone.Value = "(555)123-4567" : fr.TxZip.Text = "10001" : fr.TxCity.Text = "New York"
        ' The first state with a positive id is picked, so the value exists in the state list.
        fr.CmState.Value = CInt(App.Scalar("SELECT ID FROM STATES WHERE ID > 0 ORDER BY ID LIMIT 1"))
        fr.BtSave.PerformClick()

        ' A disposed window shows the second save passed validation and closed it.
        Assert.True(fr.IsDisposed)
        Assert.Equal("SYS Practice", CStr(App.Scalar("SELECT NAME FROM SYSINFO")).Trim())
    End Sub

    <Fact>
    Public Sub CodesImportAddsTheProcedureCodesOfAFile()
        App.OpenMain()
        App.ClearAnswers()
        Dim csv = Path.Combine(Path.GetTempPath(), "syscodes.csv")
        ' The first line is a header; "sysa1" repeats SYSA1 in another case, so only two codes are
        ' added and the first name is kept.
        File.WriteAllLines(csv, {"PROCEDURE CODES", "SYSA1|SYS first code", "SYSA2|SYS second code", "sysa1|SYS repeated code"})
        Using fr As New FrProcCodeImport
            fr.Show()
            fr.cmImportDataTypes.Value = RalmeVio.Main.CN_IMPORT_PROCEDURE_CODES_1
            fr.TxFilePath.Text = csv : fr.BtStartImport.Enabled = True
            ' The import runs on a worker; what it shows is set on the window's thread.
            Dim offThread = False
            ' offThread becomes True if any status change happens off the window's thread.
            AddHandler fr.LbStatus.TextChanged, Sub() offThread = offThread OrElse fr.InvokeRequired
            fr.BtStartImport.PerformClick()
            Dim till = Now.AddSeconds(20)
            ' Polls with DoEvents for up to 20 seconds so updates posted to the window thread are
            ' processed.
            While Not fr.LbStatus.Text.EndsWith("code(s) added successfully.") AndAlso Now < till
                Application.DoEvents()
            End While
            Assert.Equal("2 code(s) added successfully.", fr.LbStatus.Text)
            Assert.False(offThread)
            fr.Close()
        End Using
        File.Delete(csv)

        Assert.Empty(App.Messages)
        Assert.Equal("SYS first code", CStr(App.Scalar("SELECT NAME FROM PROCCODE WHERE CODE='SYSA1'")).Trim())
        Assert.Equal(2L, CLng(App.Scalar("SELECT COUNT(*) FROM PROCCODE WHERE CODE LIKE 'SYSA%'")))
    End Sub

    <Fact>
    Public Sub FixIcdCodesMergesADuplicatedCodeIntoTheLowerId()
        App.OpenMain()
        App.ClearAnswers()
        App.Scalar("DELETE FROM DIAGNOS WHERE CODE='SYSD9'")
        ' Three DIAGNOS rows share code SYSD9, and the transaction points at the highest id.
        App.Scalar("INSERT INTO DIAGNOS (ID,CODE,NAME,VER,ISUSERDIAG,CSTATUS,INFORMAL,ISINACTIVE,SCUT) VALUES (990001,'SYSD9','Dup one',9,1,'C',0,0,''),(990002,'SYSD9','Dup two',9,1,'C',0,0,''),(990003,'SYSD9','Dup three',9,1,'C',0,0,'')")
        App.Scalar("INSERT INTO TRANSACT (ID,IDCLAIMS,UNITSDAYS,IDDIAGNOS) VALUES (990011,0,1,990003)")
        Using fr As New FrDiagnosFix
            fr.Show()
            Dim till = Now.AddSeconds(20)
            ' No button is pressed, so the fix runs on showing the window; the loop waits up to 20
            ' seconds for its message.
            While App.Messages.Count = 0 AndAlso Now < till
                Application.DoEvents()
            End While
            fr.Close()
        End Using

        Assert.Contains("Operation Completed", App.Messages.Single())
        ' Only 990001 may remain, and the transaction must have been moved to it.
        Assert.Equal("990001", App.Scalar("SELECT GROUP_CONCAT(ID) FROM DIAGNOS WHERE CODE='SYSD9'").ToString())
        Assert.Equal(990001, CInt(App.Scalar("SELECT IDDIAGNOS FROM TRANSACT WHERE ID=990011")))
    End Sub

    <Fact>
    Public Sub ArchiveMovesAPaidOldClaimAndRestoreArchiveBringsItBack()
        App.OpenMain()
        App.ClearAnswers()
        ' Claim dated 2001-02-03 with zero balance, one line and a payment equal to its 50 charge:
        ' paid and before the 2001-03-01 cut-off set below, so it is archived.
        App.Scalar("INSERT INTO CLAIMS (ID,IDPATIENT,BALANCE,TOTALCHARG,DOS,ISUB04) VALUES (990101,0,0,50,'2001-02-03',0)")
        App.Scalar("INSERT INTO TRANSACT (ID,IDCLAIMS,UNITSDAYS) VALUES (990101,990101,1)")
        App.Scalar("INSERT INTO PAYNADJ (ID,IDCLAIMS,AMOUNT) VALUES (990105,990101,50)")
        Using fr As New FrArchive
            fr.Show()
            fr.TxDoS.Value = New Date(2001, 3, 1)
            fr.BtArchive.PerformClick()
            ' Checked while the window is open: the claim has left CLAIMS and its line is now in
            ' TRANSACT_ARCHIVE.
            Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMS WHERE ID=990101")))
            Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM TRANSACT_ARCHIVE WHERE IDCLAIMS=990101")))
            App.OnForm(Function(f)
                           Dim ra = TryCast(f, FrRestoreArchive)
                           If ra Is Nothing Then Return False
                           ' The first listed archived claim is selected; the test relies on that
                           ' row being 990101.
                           ra.GridClaims.Rows(0).Selected = True
                           f.BeginInvoke(New Action(AddressOf ra.BtOK.PerformClick))
                           Return True
                       End Function)
            ' The restore button is enabled directly before it is clicked.
            fr.BtRestore.Enabled = True
            fr.BtRestore.PerformClick()
            fr.Close()
        End Using

        ' Exactly these two messages, in this order.
        Assert.Equal({"Archive process completed", "Data Restore Process Completed"}, App.Messages)
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMS WHERE ID=990101")))
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM TRANSACT WHERE IDCLAIMS=990101")))
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM PAYNADJ WHERE ID=990105")))
        ' Archived claims without service lines are listed one by one.
        App.Scalar("INSERT INTO CLAIMS_ARCHIVE (ID,IDPATIENT,BALANCE,TOTALCHARG,DOS,ISUB04) VALUES (990102,0,0,20,'2001-02-04',0),(990103,0,0,30,'2001-02-05',0)")
        Using ra As New FrRestoreArchive
            ' Both archived claims without lines must each appear in the list's table.
            Assert.Equal(2, ra.dv.Table.Select("ID IN (990102,990103)").Length)
        End Using
    End Sub

    <Fact>
    Public Sub RestoreArchiveWithNoArchiveListedOpensAndAsksForOne()
        App.OpenMain()
        App.ClearAnswers()
        Using fr As New FrRestore
            fr.Show()
            fr.BtRestore.PerformClick()
        End Using

        ' With no archive file chosen, pressing restore yields only this prompt.
        Assert.Equal({"Please select archive file!"}, App.Messages)
    End Sub

    <Fact>
    Public Sub ImportAddsThePatientsOfAFile()
        App.OpenMain()
        App.ClearAnswers()
        Dim txt = Path.Combine(Path.GetTempPath(), "syspatients.txt")
        File.WriteAllLines(txt, {"PAN|FIRSTNAME|LASTNAME|DOB|SEX|CITY", "SYSP1|Ann|Importer|01/02/1970|F|Boston"})
        ' Then a claim of that patient: one service line (21 fields) of 2 units at 50.00.
        Dim line(20) As String
        line(0) = "03/01/2032" : line(1) = "03/01/2032" : line(17) = "2" : line(18) = "50"
        Dim claims = Path.Combine(Path.GetTempPath(), "sysclaims.txt")
        ' PAN and claim reference are joined by a backslash, and the service line's fields by
        ' semicolons.
        File.WriteAllLines(claims, {"PAN|RENDERINGPROVIDERCODE|DIAGNOSIS1|TRANSACTION", "SYSP1\SYSC1|R1|250.00|" & String.Join(";", line)})
        For Each f In {txt, claims}
            Using fr As New FrImport
                fr.Show()
                fr.TxFile.Text = f
                ' One import window per file, patients first, since the claim must find its
                ' patient by PAN.
                If f = txt Then fr.RbPatients.Checked = True Else fr.RbClaims.Checked = True
                fr.BtNext.PerformClick()
                Dim till = Now.AddSeconds(20)
                ' Waits up to 20 seconds for the Finish button, which shows the import has ended.
                While Not fr.BtFinish.Visible AndAlso Now < till
                    Application.DoEvents()
                End While
                fr.Close()
            End Using
            File.Delete(f)
        Next

        Assert.Empty(App.Messages)
        Dim id = App.Scalar("SELECT ID FROM PATIENT1 WHERE PAN='SYSP1' AND LASTNAME='Importer'").ToString()
        Assert.Equal("Boston", CStr(App.Scalar("SELECT CITY FROM PATIENT2 WHERE ID=" & id)).Trim())
        ' 01/02/1970 is read month first, giving 2 January 1970.
        Assert.Equal(New Date(1970, 1, 2), CDate(App.Scalar("SELECT DOB FROM PATIENT2 WHERE ID=" & id)))
        Assert.Equal(100D, CDec(App.Scalar("SELECT TOTALCHARG FROM CLAIMS WHERE REFID='SYSC1' AND IDPATIENT=" & id)))
    End Sub

    <Fact>
    Public Sub ConverterAddsThePatientsOfACsvFile()
        App.OpenMain()
        App.ClearAnswers()
        Dim csv = Path.Combine(Path.GetTempPath(), "sysconvert.csv")
        ' A blank line, and no line end after the last row. The first row's claim columns give a claim with its line.
        File.WriteAllText(csv, "PAN,FIRSTNAME,CITY,SEX,HOMEPHONE,WORKPHONE,LASTNAME,DATEOFSERVICE,DIAGNOSIS,AUTHORIZATIONNUMBER,MODIFIER1,PROCEDURE1,UNIT1,DOLLAR1" & vbCrLf &
                          "SYSC1,Ann,Boston,F,,,Convert,03/05/2024,SYSD1,SYSAUTH1,SM1,SYSPR1,2,75" & vbCrLf & vbCrLf & "SYSC2,Bob,Boston,M,,,Convert,,,,,,,")
        Using fr As New FrConverter
            fr.Show()
            fr.RbCSV.Checked = True : fr.ChIsImportPatients.Checked = True
            fr.TxFilePatients.Text = csv
            fr.BtImport.PerformClick()
            fr.Close()
        End Using
        File.Delete(csv)

        ' One completion message and nothing else: the blank line and the missing final line end
        ' cause no errors.
        Assert.Equal({"Import completed"}, App.Messages)
        Assert.Equal(2L, CLng(App.Scalar("SELECT COUNT(*) FROM PATIENT1 WHERE PAN IN ('SYSC1','SYSC2') AND LASTNAME='Convert'")))
        Dim pat = App.Scalar("SELECT ID FROM PATIENT1 WHERE PAN='SYSC1'").ToString()
        ' The claim must carry the first row's date of service, diagnosis and authorization.
        Dim claim = App.Scalar("SELECT ID FROM CLAIMS WHERE DOS='2024-03-05' AND IDDIAGNOS1=(SELECT ID FROM DIAGNOS WHERE CODE='SYSD1') AND IDPRIORAUT=(SELECT ID FROM PRIORAUT WHERE CODE='SYSAUTH1') AND IDPATIENT=" & pat).ToString()
        ' Its line must have the procedure, the modifier, 2 units at 75 and the service date.
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM TRANSACT t JOIN PROCCODE p ON p.ID=t.IDPROCCODE JOIN MODIFIER m ON m.ID=t.IDMODIF1 WHERE p.CODE='SYSPR1' AND m.CODE='SM1' AND t.UNITSCHARG=75 AND t.UNITSDAYS=2 AND t.SERVFROM='2024-03-05' AND t.ID>0 AND t.IDPATIENT=" & pat & " AND t.IDCLAIMS=" & claim)))
        Assert.Equal(pat, App.Scalar("SELECT IDPATIENT FROM PRIORAUT WHERE CODE='SYSAUTH1'").ToString())
        ' The second row's claim columns are empty, so SYSC2 gets no claim.
        Assert.Equal(0L, CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMS c JOIN PATIENT1 p ON p.ID=c.IDPATIENT WHERE p.PAN='SYSC2'")))
        ' The claim goes again, so that the class's later tests see the practice as before.
        App.Scalar("DELETE FROM TRANSACT WHERE IDCLAIMS=" & claim) : App.Scalar("DELETE FROM CLAIMS WHERE ID=" & claim)
    End Sub

    <Fact>
    Public Sub ExportWritesTheSelectedInsuranceColumnsToACsvFile()
        App.OpenMain()
        App.ClearAnswers()
        ' An insurer with a known code and name that the export must contain.
        App.Scalar("INSERT INTO INSUR (ID,CODE,NAME) VALUES (990201,'SYSIN','SYS Payer Inc')")
        Dim dir = Path.Combine(Path.GetTempPath(), "sysexport")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        App.OnForm(Function(f)
                       Dim ex = TryCast(f, FrExport)
                       If ex Is Nothing Then Return False
                       ' Export type 1 is used here as the insurance export, as the file name
                       ' checked below shows.
                       ex.CmExportType.SelectedIndex = 1
                       For Each rw As DataRow In DirectCast(ex.Grid1.DataSource, DataTable).Rows
                           ' Only CODE and NAME are ticked, and NAME is renamed PAYER for the
                           ' header.
                           If rw("OLDNAME").ToString = "CODE" Then rw("SELECT") = True
                           If rw("OLDNAME").ToString = "NAME" Then rw("SELECT") = True : rw("NEWNAME") = "PAYER"
                       Next
                       f.BeginInvoke(New Action(AddressOf ex.BtOK.PerformClick))
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       ' The folder browser (Mono's dialog form): the user picks the folder.
                       Dim owner = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                       Dim browser = If(owner Is Nothing, Nothing, TryCast(owner.GetValue(f), FolderBrowserDialog))
                       If browser Is Nothing Then Return False
                       browser.SelectedPath = dir
                       f.DialogResult = DialogResult.OK
                       Return True
                   End Function)
        App.OnForm(Function(f)
                       If Not TypeOf f Is FrExport OrElse App.Messages.Count = 0 Then Return False
                       f.Close()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_Export)

        Assert.Contains("exported successfully", App.Messages.Single())
        ' Exactly one insurance export file must be in the folder.
        Dim lines = File.ReadAllLines(Directory.GetFiles(dir, "MELVENIAExport_Insurances_*.csv").Single())
        Directory.Delete(dir, True)
        ' The header uses the new column name, and values are written quoted.
        Assert.Equal("CODE,PAYER", lines(0))
        Assert.Contains("""SYSIN"",""SYS Payer Inc""", lines)
    End Sub

    <Fact>
    Public Sub OptionsSaveTheClearinghouseSiteAndTheNextPanAndRefuseABadEhrAddress()
        App.OpenMain()
        App.ClearAnswers()
        ' Two settings get known values and are reloaded into SI, so the check at the end shows a
        ' save keeps them.
        App.Scalar("UPDATE SYSINFO SET ISHLPARENT=1, MDTBACCOUNTID='41'")
        RalmeVio.Main.SI.LoadData()
        App.ClickMenu(Menu.Mn_Options)
        Dim fr = App.OpenForm(Of FrOptions)()
        fr.TxWebSite.Text = "https://edi.example.org/sys"
        fr.TxNextPAN.Value = 5013
        ' An EHR site that is not an address must be refused; an empty one is then accepted.
        fr.TxEHRWebsite.Text = "no address"
        fr.BtSave.PerformClick()
        Assert.Contains("Invalid Website Address for EHR", App.Messages.Single())
        fr.TxEHRWebsite.Text = ""
        fr.BtSave.PerformClick()

        Assert.True(fr.IsDisposed)
        Assert.Equal("https://edi.example.org/sys", CStr(App.Scalar("SELECT EDIWEBSITE FROM SYSINFO")).Trim())
        ' The next PAN is stored in PAN_KEY rather than in SYSINFO.
        Assert.Equal(5013, CInt(App.Scalar("SELECT P_KEY FROM PAN_KEY")))
        ' Settings the user did not touch keep their stored values.
        Assert.Equal("1 41", CStr(App.Scalar("SELECT CONCAT_WS(' ', ISHLPARENT, TRIM(MDTBACCOUNTID)) FROM SYSINFO")))
    End Sub

End Class
