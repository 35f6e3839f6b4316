' Runs the application's whole startup in bm. It reads the INI settings, checks the MySQL server
' and creates the database if it is missing, then builds the module-level service objects and
' parses the command-line switches. Next it checks the version, settles the licence (enterprise,
' CryptoLicense or evaluation), logs the user in and shows either the main form or the HL7 batch.
' bm repeats this sequence while CycleReRun is set, and Dispose frees the shared pens, fonts,
' settings and data structures at the end of each pass so the next pass builds new ones. The MySQL
' helpers build their connection strings from the shared DbServer, DbUserId, DbPassWord, DbPort
' and DbPooling values, and the last routines decrypt a Base64 TripleDES string or show values
' only in developer mode.
Imports LogicNP.CryptoLicensing
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Deployment.Internal
Imports System.IO
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Module Main
  ''' <summary>
  ''' Entry routine; one pass of the Do loop is one full startup, and a pass that sets CycleReRun
  ''' starts again from the INI file with all role flags reset.
  ''' </summary>
  <STAThread>
  Friend Sub bm(lcParams As String())
    Application.EnableVisualStyles()
    ' Scale factor against the 96 DPI baseline; a 144 DPI screen gives 144 / 96 = 1.5.
    ScrDpi = GetDpi() / 96
    ' The body runs only if CycleReRun is already True on entry; it is cleared at once, so only
    ' the network dialog or a login session that sets IsNeedReRun brings the loop round again.
    Do While CycleReRun
      CycleReRun = False
      IsNeedReRun = False
      IsCloseMELVENIABegin = False
      ' The trailing backslash lets file names be appended directly, as in the mysql.data.dll and
      ' setup.exe checks.
      ExePath = Application.StartupPath & "\"

      ' Role and mode flags go back to their defaults on every pass, so IsDev set by msRunDev does
      ' not survive a rerun.
      IsDev = False
      IsEssj = False
      IsSupport = False
      IsUser = True
      IsReindex = False
      IsBackup = False

      EMPTYDATE2 = New Date
      nFormRefreshDelay = 5
      ' A False result skips everything below, shows the configuration error and ends the process.
      If LoadIniFile() Then
        If (Not File.Exists(ExePath + "mysql.data.dll")) Then
          MsgBox("MySQL Library is missing or corrupted, please reinstall the software and try again.")
          End
        End If
        ' If the server can't be reached, control goes to the FrNetwork branch, which lets the
        ' user change the connection and loop again.
        If TestConnection() Then
          ' A failure here shows the MySQL error and leaves this pass with nothing started and no
          ' rerun flag set.
          If CheckCreateDataBase(DbName) Then
            ' Create Global Object here
            CN = New Constants  ' Constants
            ' These shared objects are built on every pass before any switch is read; Dispose at
            ' the end of the pass releases US, DS, PN and FN.
            RM = New ResourceManager ' Resource Manager
            RF = New RunnedForms  ' Runned Forms
            IC = New Icons ' Icons
            DS = New DataStructure ' Data Structures
            DM = New DataManager  ' Data Manager
            FN = New bsFonts  ' Fonts
            PN = New bsPens  'Pens
            PK = New PrimaryKeys  'Primary Keys
            RL = New RandLib 'Random Library
            SC = New Security ' Security
            TL = New TimeLog ' TimeLog
            US = New UserSet ' User Settings
            FI = New Find ' Find
            TD = New TodoList ' TodoList
            WM = New WordManager ' Word Manager in Memory
            CV = New ZENTEVELConvert ' ZENTEVELConvert
            CLMSN = New ClaimsSerialNumbers   'C_MSN

            Dim nCounter As Integer

            For nCounter = 0 To lcParams.Length - 1
              ' The whole argument is uppercased before it is split, so USER and PWD values arrive
              ' in upper case, for example user=demo gives DEMO.
              Dim oParam As New lcParam(Trim(lcParams(nCounter).ToUpper))
              oParam.GetValues()

              Select Case Trim(oParam.sParam.ToUpper)
                Case Is = "HL7"
                  IsHL7 = True
                Case Is = "REINDEX"
                  IsReindex = True

                Case Is = "USER"
                  sUser = oParam.sValue
                Case Is = "PWD"
                  sPassword = oParam.sValue
                Case Is = "BACKUP"
                  ' The check happens only when BACKUP is read, so order matters: "REINDEX BACKUP"
                  ' refuses the backup, while "BACKUP REINDEX" leaves both flags set.
                  If IsReindex Then
                    MsgBox("Backup cannot be run with reindex")
                    IsBackup = False
                  Else
                    IsBackup = True
                  End If
              End Select
            Next nCounter

            IsOkVer = True
            SI = New SysInfo ' Sys Info (LAN Name, UserName and etc)


            ' A backup run leaves bm at once, so the Dispose call at the end of the pass and any
            ' rerun are skipped.
            If IsBackup Then
              Dim BackupForm As New FrBackup(True)
              Console.WriteLine("hello")
              BackupForm.Dispose()
              Exit Sub
            End If

            ' When the database reports a newer version than this program, IsOkVer stays False
            ' whatever the user answers, so the rest of the startup is skipped and this pass ends.
            If GetVersionAsInteger(SI.DataVersion) > GetVersionAsInteger(pcVersion) Then
              IsOkVer = False
              If MsgBox("You are running an older version of " & C_MED & " then the host computer, would you like to upgrade now?", CStl(CInt(MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2)), C_ZENTEVEL) = C_MB_YES Then
                If IsFileExist(ExePath + "setup.exe") Then
                  Try
                    Process.Start(ExePath + "setup.exe")
                  Catch ex As Exception
                    MsgBox(ex.ToString)
                  End Try
                Else
                  MsgBox("File not found: " & ExePath & "setup.exe", CStl(CInt(MsgBoxStyle.Exclamation)), C_ZENTEVEL)
                End If
              End If
            End If
            If IsOkVer Then
              ' All licensing, login and the main form depend on CheckData succeeding.
              If CheckData() Then
                SamplePracticeGuard.RefreshCurrentDatabaseIdentity()
                SH = New Schedules 'Schedule
                RP = New ReportParams 'Report Params,We can't have this in our DB so we are storing it as a file

                Dim bLicExpired As Boolean = False
                Dim bRunLicChecking As Boolean = False
                ' Both flags start True, so the CryptoLicense loop runs unless a valid enterprise
                ' licence turns it off; bLicExpired True is what later lets the login block run.
                bLicExpired = True
                bRunLicChecking = True

                ' Enterprise licensing
                Dim enterpriseLoad = EnterpriseLicenseManager.TryLoad()
                If enterpriseLoad.IsValid Then
                  ' Enterprise license is valid — apply it and skip the crypto license checks
                  EnterpriseLicenseManager.Apply(enterpriseLoad)
                  IsDemoMode = False
                  bLicExpired = True
                  bRunLicChecking = False
                End If

                ' The loop runs again only when a renewal in the Valid branch gets a new serial
                ' and sets bRunLicChecking back to True.
                While bRunLicChecking
                  bRunLicChecking = False

                  ' A fresh CryptoLicense is tried until Load succeeds; status 4 writes a
                  ' temporary code and loops to load it again, and any other failure leaves with
                  ' LC unloaded.
                  Do
                    LC = New CryptoLicense

                    CreateLicense()

                    If LC.Load = True Then
                      Exit Do

                    Else
                      If LC.Status = CType(4, LicenseStatus) Then
                        'make temp License
                        If Not IsStudentVersion Then
                          LC.LicenseCode = "<TEMP_LICENSE_CODE>"
                        Else
                          LC.LicenseCode = "<STUDENT_TEMP_LICENSE_CODE>"
                        End If
                        LC.Save()

                      Else
                        Exit Do
                      End If

                    End If
                  Loop

                  ' Embedded data is read from whatever LC holds after the Do loop, loaded or not.
                  LoadLicenseEmbeddedData()

                  'Step 3. Load Data Info (for Machine Code Generator) here
                  'Be careful to put any code before this.

                  LicenseMachineCode = LC.GetLocalMachineCodeAsString
                  'Step 4. Read Integer Values(Features) from License and set up license features

                  LoadLicenseFeatures()


                  'Step 3. Load Data Info (for Machine Code Generator) here
                  'Be careful to put any code before this.

                  LicenseMachineCode = LC.GetLocalMachineCodeAsString
                  'Step 4. Read Integer Values(Features) from License and set up license features

                  LoadLicenseFeatures()


                  Dim bTempEvaluation As Boolean = False


                  ' bTempEvaluation is never set above, so only LC.IsEvaluationLicense chooses the
                  ' purchase dialog.
                  If LC.IsEvaluationLicense OrElse bTempEvaluation Then
                    Dim EvaluationForm As New FrPurchase
                    Dim rActionComplete As System.Windows.Forms.DialogResult = EvaluationForm.ShowDialog
                    ' bLicExpired stays False unless the user picks OK below, so any other answer
                    ' skips login and ends the pass.
                    bLicExpired = False

                    ' Yes means entering a serial: on OK the licence is released and the
                    ' application restarts, and on cancel the process ends.
                    If rActionComplete = DialogResult.Yes Then
                      Dim lform As New FrLicGetSerial
                      If lform.ShowDialog = DialogResult.OK Then
                        LC.Dispose()
                        Application.Restart()
                        End
                      Else
                        End
                      End If
                    End If
                    If rActionComplete = DialogResult.OK Then
                      ' The user chose to continue the evaluation; if the trial registration gate
                      ' refuses, the process ends.
                      If Not HandleEvaluationTrialRegistrationGate() Then
                        End
                      End If
                      bLicExpired = True
                      IsDemoMode = True
                      EvaluationLoginDatabaseName = EvaluationForm.SelectedEvaluationDatabaseName
                      EvaluationLoginPersistSelection = EvaluationForm.SelectedEvaluationPersistSelection
                      ' A reserved sample schema name means exploring the sample practice; any
                      ' other chosen database means setting up a practice.
                      EvaluationStartupMode = If(
                        SamplePracticeGuard.IsReservedSampleSchemaName(EvaluationLoginDatabaseName),
                        EvaluationStartupIntent.ExploreSample,
                        EvaluationStartupIntent.SetupPractice)
                    End If
                  Else
                    Select Case LC.Status
                      Case LicenseStatus.Valid
                        IsDemoMode = False


                        bLicExpired = True
                        bRunLicChecking = False
                        ' Days left until expiry; if the licence expires in 12 days, 12 <= 30 and
                        ' the renewal form opens with 12.
                        If CInt(DateDiff(DateInterval.Day, Today, LC.DateExpires).ToString) <= 30 Then
                          If IsHL7 Then
                            ' In HL7 mode bLicExpired is cleared here, so the login and HL7 block
                            ' below are skipped for this pass.
                            bLicExpired = False
                            bRunLicChecking = False
                          Else
                            Dim fLicRenewal As New FrLicenseRenewal(CInt(DateDiff(DateInterval.Day, Today, LC.DateExpires).ToString), False)

                            ' Declining renewal keeps bLicExpired True and goes on to login; a new
                            ' serial disposes LC and runs the While loop again.
                            If fLicRenewal.ShowDialog = DialogResult.Yes Then
                              Dim lform As New FrLicGetSerial
                              If lform.ShowDialog = DialogResult.OK Then
                                bLicExpired = False
                                bRunLicChecking = True
                                LC.Dispose()
                              Else
                                End
                              End If
                            End If
                          End If 'IshL7

                        End If

                      Case CType(16, LicenseStatus)

                        ' Renewal form with no days left; every path through this case ends in
                        ' End, so the process stops whether or not a new serial is entered.
                        Dim fLicRenewal As New FrLicenseRenewal(0, True)
                        If fLicRenewal.ShowDialog = DialogResult.Yes Then
                          Dim lform As New FrLicGetSerial
                          If lform.ShowDialog = DialogResult.OK Then
                            bLicExpired = False
                            bRunLicChecking = True
                            LC.Dispose()
                          Else
                            End
                          End If

                        End If
                        End

                      Case Else

                        ' Any other status shows the code and clears bLicExpired, so this pass
                        ' ends without a login.
                        MsgBox("Your license is corrupted, please call " & C_MED & " for support. " & vbCrLf & "License Status Code = " & CStr(LC.Status))
                        bLicExpired = False
                        bRunLicChecking = False
                        LC.Dispose()

                    End Select
                  End If
                End While

                If bLicExpired Then
                  IsUser = True


                  If IsUser Then
                    ' Command-line USER and PWD are tried first; the dialogs below appear only if
                    ' that login fails.
                    If Not SC.Login(sUser, sPassword) Then
                      Dim autoLoginForm As FrLogin

                      ' An evaluation database chosen in the purchase dialog is first tried with
                      ' automatic sign-in; on success the choice is cleared so it is not reused.
                      If EvaluationLoginDatabaseName.Trim.Length > 0 AndAlso
                        TryAutoLoginUntouchedEvaluation(EvaluationLoginDatabaseName, EvaluationLoginPersistSelection) Then
                        EvaluationLoginDatabaseName = ""
                        EvaluationLoginPersistSelection = False
                        If EvaluationStartupMode = EvaluationStartupIntent.ExploreSample Then
                          ClearEvaluationStartupIntent()
                        End If
                      Else
                        ' Automatic evaluation sign-in failed, so demo mode is cleared before the
                        ' manual login.
                        If EvaluationLoginDatabaseName.Trim.Length > 0 Then
                          MsgBox("Automatic evaluation access is unavailable. Please sign in manually.",
                                 MsgBoxStyle.Information, C_MED)
                          IsDemoMode = False
                        End If

                        ' The values were uppercased during parsing, so demo/demo on the command
                        ' line matches here.
                        If sUser.Trim.ToUpper = "DEMO" And sPassword.Trim.ToUpper = "DEMO" Then IsDemoMode = True

                        If EvaluationLoginDatabaseName.Trim.Length > 0 Then
                          autoLoginForm = New FrLogin(EvaluationLoginDatabaseName)
                        Else
                          autoLoginForm = New FrLogin
                        End If

                        ' On a first-run onboarding database, outside evaluation and demo, the
                        ' login form is pre-filled with the demo account.
                        If EvaluationLoginDatabaseName.Trim.Length = 0 AndAlso
                          Not IsDemoMode AndAlso
                          IsFirstRunOnboardingDatabase() Then
                          autoLoginForm.TxUserId.Text = "demo"
                          autoLoginForm.TxPassword.Text = "demo"
                        End If

                        autoLoginForm.ShowDialog()
                        autoLoginForm.Dispose()

                        ' After a good manual login, a SetupPractice intent is kept only while
                        ' DbName is "allmeddata" (any case); otherwise, or after a failed login,
                        ' the intent is cleared.
                        If CRetVal = C_OK AndAlso SC.IsLogged Then
                          EvaluationLoginDatabaseName = ""
                          EvaluationLoginPersistSelection = False
                          If EvaluationStartupMode = EvaluationStartupIntent.SetupPractice AndAlso
                            String.Compare(DbName.Trim, "allmeddata", True) <> 0 Then
                            ClearEvaluationStartupIntent()
                          End If
                        Else
                          ClearEvaluationStartupIntent()
                        End If
                      End If

                    End If
                    ' Demo mode unlocks every feature flag and allows 5 users, whatever the
                    ' licence features set.
                    If IsDemoMode Then
                      LC_AllowedUsers = 5

                      LC_AnesthesiaMinutes = True
                      LC_CMS1500 = True
                      LC_UB04 = True
                      LC_Statements = True
                      LC_Reports = True
                      LC_Schedules = True
                      LC_Network = True
                      LC_ImportExport = True
                      LC_SuperBill = True
                      LC_Ambulance = True
                      LC_DocumentCreator = True
                      LC_Electronic_Statements = True
                      LC_Electronic_Payments = True
                      LC_HL7 = True
                      LC_ImportProcedures = True
                      LC_Notes = True
                      LC_ProReports = True
                      LC_RCM = True
                      LC_RFA = True
                      LC_Task_Reminders = True
                    End If
                  Else
                    SC.Login("ESSD", "EEE")
                    CRetVal = C_OK
                  End If

                  ' IsDev is reset to False at the start of each pass, so this applies only if
                  ' msRunDev ran during this pass.
                  If IsDev Then TL.Enabled = True
                  If IsUser Then
                    If IsDemoMode Then
                      IsDemoTutorial = True
                    End If
                  End If
                  C_MEDICARE = "Clearinghouse"

                  ' Without a logged-in user nothing is shown, and the pass ends with no rerun.
                  If SC.IsLogged Then
                    US.SetUser(IdUser)
                    US.LoadSettings()
                    ' Onboarding is shown only when the sample practice is not open, the setup
                    ' wizard did not just run and first run is not yet completed.
                    Dim bWizardRun As Boolean = RunPendingEvaluationSetupPracticeWizard()
                    If Not (SamplePracticeGuard.IsSamplePractice OrElse
                       bWizardRun OrElse
                       IsFirstRunCompleted()) Then
                      Try
                        Dim onboardingForm As New FrOnboarding()
                        onboardingForm.ShowDialog()
                        onboardingForm.Dispose()
                      Catch ex As Exception
                        ' Never let a problem in the first-run experience block the main app.
                      End Try
                    End If

                    ' HL7 mode runs the sync batch without opening the main window.
                    If IsHL7 Then
                      'Ok here we have to call a Special Form, to process exported schedules
                      Dim frHL7 As New FrHL7Sync
                      frHL7.RunBatch()

                    Else

                      Try
                        ' oFrMain is shared so other code can reach the main form while it is
                        ' open; it is cleared after the session.
                        oFrMain = New FrMain
                        oFrMain.WindowState = FormWindowState.Maximized
                        oFrMain.ShowDialog()
                        oFrMain.Dispose()

                      Catch ex As Exception
                        MsgBox(ex.Message & vbCrLf & ex.StackTrace)
                      End Try
                    End If

                    ' Writes the "Log Out" audit entry only after the main form or batch has
                    ' closed.
                    If IsUser Then
                      DM.SaveAuditTrailData(DataManager.AuditTrailModule.General, C_ID_EMPTY, Today, "", "Log Out")
                    End If
                    US.SaveSettings()
                    ' IsNeedReRun set during the session turns into another pass of the startup
                    ' loop.
                    If IsNeedReRun Then CycleReRun = True

                    oFrMain = Nothing
                  End If
                End If
              End If
            End If
          End If
        Else

          PN = New bsPens  'Pens: FrNetwork's frames are drawn with them
          Dim networkForm As New FrNetwork
          ' Cancel ends the process; either other result sets CycleReRun, and a good connection
          ' also sets IsNeedReRun.
          If networkForm.ShowDialog = DialogResult.Cancel Then
            End
          ElseIf networkForm.IsConnectionOK Then
            IsNeedReRun = True
            CycleReRun = True
          Else
            CycleReRun = True
          End If

        End If
      Else
        ShowErrorAlways(String.Format("Configuration file is missing at path ({0}), system aborted.", IniFilePath), "Configuration Error")
        End
      End If

      ' The licence object is released at the end of every pass that reaches this point, including
      ' passes that stopped early.
      If LC IsNot Nothing Then LC.Dispose()

      ' Releases the shared objects so the next pass, if any, builds new ones.
      Dispose()
    Loop
  End Sub

  ''' <summary>
  ''' Connects without naming a database, so it works before the schema exists; dName is used as
  ''' given, and falls back to PHBDATA only when DbName is blank.
  ''' </summary>
  Friend Function CheckCreateDataBase(Optional dName As String = "PHBDATA") As Boolean
    Dim sConn As String = "server=" & DbServer & ";user id=" & DbUserId & ";password=" &
                           DbPassWord & ";pooling=" & DbPooling & ";port=" & DbPort &
                           ";Connection Timeout=20;default command timeout=240;"
    Dim Conn As New MySqlConnection(sConn)
    Dim cmd As New MySqlCommand
    Dim sSQL As String
    If DbName.Trim = "" Then
      DbName = "PHBDATA"
      dName = DbName
    End If
    Try
      Conn.Open()

      If DbName.Trim = "" Then DbName = "PHBDATA"
      ' Backticks in the name are doubled so the name stays one quoted identifier; for example a`b
      ' becomes `a``b`.
      sSQL = "CREATE DATABASE IF NOT EXISTS `" & dName.Replace("`", "``") & "`"

      cmd = New MySqlCommand(sSQL, Conn)
      cmd.ExecuteNonQuery()

      Conn.Close()
    Catch ex As Exception
      ' On failure the connection is released and the MySQL message is shown; the caller gets
      ' False and does not start the program.
      Conn.Dispose()
      Conn = Nothing
      MessageBox.Show("MySQL Error: " & vbCrLf & ex.Message, C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return False
    End Try

    Return True
  End Function

  ''' <summary>
  ''' Opens a test connection with the given values and, as a side effect, refills MySQLDatabases
  ''' with the server's schema names; both failure messages are shown before returning False.
  ''' </summary>
  Friend Function TestConnection(server As String, userid As String, pwd As String, port As Integer, pooling As Boolean) As Boolean
    Dim lcString As String
    Dim conn As MySqlConnection

    lcString = "server=" & server & ";user id=" & userid & ";password=" &
              pwd & ";pooling=" & pooling & ";port=" & port &
              ";Connection Timeout=30;default command timeout=240;"

    Try
      conn = New MySqlConnection(lcString)
      conn.Open()
      GetMySQLDatabases(conn)
    Catch ex As Exception
      MsgBox("Connection to Database Server Failed")
      MsgBox(ex.Message)
      conn = Nothing
      Return False
    End Try
    conn.Close()
    conn.Dispose()
    conn = Nothing
    Return True
  End Function

  Friend Function TestConnection() As Boolean
    ' Uses the shared INI connection values, converting port and pooling from their stored form.
    Return TestConnection(DbServer, DbUserId, DbPassWord, CInt(DbPort), CBool(DbPooling))
  End Function

  ''' <summary>
  ''' Fills the shared MySQLDatabases list only when both the list and the connection exist;
  ''' otherwise the list is returned unchanged, possibly Nothing.
  ''' </summary>
  Friend Function GetMySQLDatabases(oConn As MySqlConnection) As ArrayList
    If MySQLDatabases IsNot Nothing Then
      If oConn IsNot Nothing Then

        MySQLDatabases.Clear()

        Try
          Dim sSQL As String
          ' System schemas TEST, INFORMATION_SCHEMA and MYSQL are left out of the list.
          sSQL = "SELECT SCHEMA_NAME FROM INFORMATION_SCHEMA.SCHEMATA WHERE SCHEMA_NAME NOT IN ('TEST','INFORMATION_SCHEMA','MYSQL')"
          Dim cmd As New MySqlCommand(sSQL, oConn)
          Dim da As New MySqlDataAdapter(cmd)
          Dim dt As New DataTable
          da.Fill(dt)
          For Each row As DataRow In dt.Rows
            MySQLDatabases.Add(row("SCHEMA_NAME"))
          Next
        Catch ex As Exception
          ' A query error is shown, and the list stays cleared or partly filled.
          MsgBox(ex.Message)
        End Try

      End If
    End If

    Return MySQLDatabases
  End Function

  ''' <summary>
  ''' With allow True, grants the configured user all privileges from any host ('%'); with False it
  ''' only opens and closes a connection.
  ''' </summary>
  Friend Sub AllowLANServer(allow As Boolean)
    Dim sConnString As String = "server=" & DbServer & ";user id=" & DbUserId & ";password=" & DbPassWord & ";pooling=" & DbPooling & ";port=" & DbPort & ";Connection Timeout=20;default command timeout=240;"
    Dim oConn As MySqlConnection

    Try
      oConn = New MySqlConnection(sConnString)
      oConn.Open()
    Catch ex As Exception
      MsgBox("Connection to MySQL Server Failed" & vbCrLf & ex.Message)
      oConn = Nothing
      Exit Sub
    End Try

    Dim sSQL As String = ""
    Try
      If allow Then
        ' User and password are escaped with MySqlHelper before being placed into the quoted GRANT
        ' text.
        sSQL = String.Format("GRANT ALL PRIVILEGES ON *.* to '{0}'@'%' identified by '{1}'",
               MySqlHelper.EscapeString(If(DbUserId, "")), MySqlHelper.EscapeString(If(DbPassWord, "")))
        Dim cmd As New MySqlCommand(sSQL, oConn)
        cmd.ExecuteNonQuery()

      End If
    Finally
      ' The Finally closes the connection even when the GRANT fails, and the exception still
      ' reaches the caller.
      oConn.Close()
      oConn.Dispose()
      oConn = Nothing
    End Try

  End Sub


  ''' <summary>
  ''' Frees only the shared objects that hold resources; each one is checked for Nothing because a
  ''' pass can end before they are created.
  ''' </summary>
  Friend Sub Dispose()
    If US IsNot Nothing Then US.Dispose()
    If DS IsNot Nothing Then DS.Dispose()
    If PN IsNot Nothing Then PN.Dispose()
    If FN IsNot Nothing Then FN.Dispose()
  End Sub


  ' Helper Functions
  Friend Function GetData1(Str1 As String, Str2 As String) As Integer
    ' Total length of both strings; "ab" and "cde" give 5.
    Return Str1.Length + Str2.Length
  End Function

  ' Converts a list into a comma-delimited string
  Friend Function GetStringFromArrayList(arr As ArrayList) As String
    ' The array holds one more slot than the list, left as Nothing, so Join ends with a comma that
    ' the Substring removes: {"a","b"} gives "a,b," and then "a,b"; an empty list gives "".
    Dim sTemp(arr.Count) As String
    Dim str As String = ""
    For i As Integer = 0 To arr.Count - 1
      sTemp(i) = arr.Item(i)
    Next

    str = String.Join(",", sTemp).Trim
    If str.Length > 0 Then
      str = str.Substring(0, str.Length - 1)
    End If
    Return str

  End Function


  Friend Function processUserCrypto(ByRef data As Byte(),
                                   ByRef processor As ICryptoTransform) As Byte()

    'create a memory stream
    Dim ms As New MemoryStream

    'create a crypto stream
    Dim cs As New CryptoStream(ms, processor, CryptoStreamMode.Write)

    'write the bytes
    cs.Write(data, 0, data.Length)
    ' FlushFinalBlock writes the last padded block; without it the final bytes would be missing
    ' from the stream.
    cs.FlushFinalBlock()

    Return ms.ToArray

  End Function

  ''' <summary>
  ''' x True returns an encryptor and False a decryptor, both built from the same 24-byte key and
  ''' 8-byte IV.
  ''' </summary>
  Friend Function getUserXXCryptor(ByVal x As Boolean) As ICryptoTransform
    'define 24 bytes for key and 8 for intialization vector

    Dim dbKey() As Byte =
      {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8, &H9, &HA, &HB, &HC,
       &HD, &HE, &HF, &H10, &H11, &H12, &H13, &H14, &H15, &H16, &H17, &H18}

    Dim dbIV() As Byte = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8}

    Dim TDES As New TripleDESCryptoServiceProvider

    ' 192 bits matches the 24-byte key passed to the transform.
    TDES.KeySize = 192
    If x Then Return TDES.CreateEncryptor(dbKey, dbIV)
    'otherwise create a decryptor

    Return TDES.CreateDecryptor(dbKey, dbIV)


  End Function

  ''' <summary>
  ''' Base64-decodes the text, decrypts it with TripleDES and returns the first 30 ASCII characters,
  ''' trimmed; an empty input gives "" without decrypting.
  ''' </summary>
  Friend Function DecodeDbPassword(str As String) As String
    ' for old schema we shoud check if value is empty
    If str.Length = 0 Then Return ""

    Dim dbPwdh As ICryptoTransform = getUserXXCryptor(False)
    Dim ac As New System.Text.ASCIIEncoding()
    Dim bData As Byte()
    Dim cResult As Byte()
    Dim strResult As String

    Try

      'convert data to bytes
      bData = System.Convert.FromBase64String(str)

      'process it against the processor
      cResult = processUserCrypto(bData, dbPwdh)
      ' If the decrypted data is shorter than 30 bytes, GetString throws and the Catch returns an
      ' empty string, as it does for bad Base64 or a padding error.
      strResult = ac.GetString(cResult, 0, 30)
    Catch ex As Exception
      Return ""
    End Try

    Return strResult.Trim

  End Function ' Decode


  Friend Sub msRunDev()
    ' Turns on the developer-only message routines below until msStopDev or the next startup pass
    ' resets it.
    IsDev = True
  End Sub


  Friend Sub msStopDev()
    IsDev = False
  End Sub

  ' if we have Exception we should see it
  Friend Sub mse(lcString As String)
    ' Data error messages are shown only in developer mode and are silent otherwise.
    If IsDev Then
      MsgBox(lcString, MsgBoxStyle.OkOnly, "Error in data")
    End If
  End Sub


  Friend Sub mse(nCode As Integer)
    If IsDev Then
      MsgBox(nCode.ToString, MsgBoxStyle.OkOnly, "Error in data")
    End If
  End Sub

  Friend Sub mse(lcString As String, lcTitle As String)
    If IsDev Then
      MsgBox(lcString, MsgBoxStyle.OkOnly, lcTitle)
    End If
  End Sub

  ' Development Function to disply the Value of the variable
  Friend Sub ms(Str1 As String)
    ' The ms routines need both IsDev and IsDevShowMS; this one shows the text in FrShowValue
    ' instead of a message box.
    If IsDev And IsDevShowMS Then
      Dim oShowValue As New FrShowValue(Str1)
      oShowValue.ShowDialog()
      oShowValue.Dispose()
    End If
  End Sub

  Friend Sub ms(lcString As String, lcTitle As String)
    If IsDev And IsDevShowMS Then
      ' The angle brackets and the length show leading or trailing spaces; " a" shows as > a< with
      ' Len:2.
      MsgBox(">" & lcString & "<", vbExclamation, "ms: String, Len:" & lcString.Length.ToString & " , " & lcTitle)
    End If
  End Sub


  Friend Sub ms(lc As Boolean, lcTitle As String)
    If IsDev And IsDevShowMS Then
      MsgBox(lc.ToString, MsgBoxStyle.Exclamation, "ms: Boolean , " & lcTitle)
    End If
  End Sub

  ''' <summary>
  ''' The numeric overloads differ only in the type name written into the caption.
  ''' </summary>
  Friend Sub ms(lnValue As Byte)
    If IsDev And IsDevShowMS Then
      MsgBox(lnValue.ToString, MsgBoxStyle.Information, "ms: Byte")
    End If
  End Sub


  Friend Sub ms(lnValue As Short)
    If IsDev And IsDevShowMS Then
      MsgBox(lnValue.ToString, MsgBoxStyle.Information, "ms: Short")
    End If
  End Sub

  Friend Sub ms(lnValue As Integer)
    If IsDev And IsDevShowMS Then
      MsgBox(lnValue.ToString, MsgBoxStyle.Information, "ms: Integer")
    End If
  End Sub

  Friend Sub ms(lnValue1 As Integer, lnValue2 As Integer)
    If IsDev And IsDevShowMS Then
      MsgBox(lnValue1.ToString & " and  " & lnValue2.ToString, MsgBoxStyle.Information, "ms: Integer+Integer")
    End If
  End Sub

  Friend Sub ms(lnValue As Integer, lTitle As String)
    If IsDev And IsDevShowMS Then
      MsgBox(lnValue.ToString, MsgBoxStyle.Information, "ms: Integer , " & lTitle)
    End If
  End Sub

  Friend Sub ms(lnValue As Decimal, lTitle As String)
    If IsDev And IsDevShowMS Then
      MsgBox(lnValue.ToString, MsgBoxStyle.Information, "ms: Decimal , " & lTitle)
    End If
  End Sub

  Friend Sub ms(I1 As Integer, I2 As Integer, I3 As Integer)
    If IsDev And IsDevShowMS Then
      MsgBox(I1.ToString & "  " & I2.ToString & "  " & I3.ToString, MsgBoxStyle.Information, "ms: Decimal, Int, Int, Int ")
    End If
  End Sub


  Friend Sub ms(d1 As Double, I1 As Integer, I2 As Integer, I3 As Integer)
    If IsDev And IsDevShowMS Then
      MsgBox(d1.ToString & "  " & I1.ToString & "  " & I2.ToString & "  " & I3.ToString, MsgBoxStyle.Information, "ms: Decimal, Int, Int, Int ")
    End If
  End Sub


  Friend Sub ms(lnValue As Double)
    If IsDev And IsDevShowMS Then
      MsgBox(lnValue.ToString, MsgBoxStyle.Information, "ms: Double")
    End If
  End Sub

  Friend Sub ms(lbValue As Boolean)
    If IsDev And IsDevShowMS Then
      MsgBox(lbValue.ToString, MsgBoxStyle.Information, "ms: Boolean")
    End If
  End Sub

  ''' <summary>
  ''' Shows the whole DataSet in the FrBrowse grid for inspection.
  ''' </summary>
  Friend Sub ms(dsTable As DataSet)
    If IsDev And IsDevShowMS Then
      Dim x As New FrBrowse
      x.SetParam(dsTable)
      x.ShowDialog()
      x.Dispose()
    End If
  End Sub

End Module
