''' <summary>
''' Lets the user edit and save the MySQL connection settings shared through RalmeVio.Main. When the
''' form is created it copies Main's current values into the controls and fills the database list
''' from the server. On Save it checks the fields and tests the connection. It then writes the new
''' values into Main and checks or creates the database. On success it stores the values in the INI
''' file, with the password encrypted. If the database step fails, Main's previous values are put
''' back. The caller reads the result from IsConnectionOK and DialogResult.
''' </summary>
Public Class FrNetwork

    Public CabFile As String
    ''' <summary>
    ''' Set to False at the start of every Save and to True only after the database step succeeds,
    ''' so any early exit leaves it False.
    ''' </summary>
    Friend IsConnectionOK As Boolean = False


    Dim aDbfFiles As ArrayList

    Public Sub New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call FormNew()

    End Sub
    '==================================================================================================================================
    Private Sub FormNew()
        ' The wait cursor stays on until FormShown resets it, which covers the database query
        ' below.
        Me.Cursor = Cursors.WaitCursor

        Me.TxServer.Text = RalmeVio.Main.DbServer
        Me.TxUserId.Text = RalmeVio.Main.DbUserId
        Me.TxPassword.Text = RalmeVio.Main.DbPassWord
        Me.TxDbPort.Text = RalmeVio.Main.DbPort

        Dim oConn As MySql.Data.MySqlClient.MySqlConnection
        ' Built from Main's stored values, not the text boxes, and names no database, so the query
        ' can list every database on the server.
        Dim sSql As String = "server=" & RalmeVio.Main.DbServer & ";user id=" & RalmeVio.Main.DbUserId &
            ";password=" & RalmeVio.Main.DbPassWord &
            ";pooling=" & RalmeVio.Main.DbPooling &
            ";port=" & RalmeVio.Main.DbPort &
            ";Connection Timeout=20;default command timeout=240;"
        oConn = New MySql.Data.MySqlClient.MySqlConnection(sSql)
        Try
            ' If opening or listing fails, the exception is swallowed and the form still opens
            ' with an empty list; Dispose runs on both paths.
            oConn.Open()
            CmDbs.DataSource = RalmeVio.Main.GetMySQLDatabases(oConn)
        Catch ex As Exception
        Finally
            oConn.Dispose()
        End Try
        ' Set after DataSource, so the saved name still shows when the list could not be loaded.
        CmDbs.Text = RalmeVio.Main.DbName

        ' A case-sensitive comparison, so a stored "true" leaves the box unchecked.
        If RalmeVio.Main.DbPooling.Equals("TRUE") Then
            Me.ChPooling.Checked = True
        Else
            Me.ChPooling.Checked = False
        End If

        RalmeVio.Main.WaitDelete()

    End Sub
    '==================================================================================================================================
    Private Sub FormShown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        Me.TxServer.Focus()

    End Sub
    '==================================================================================================================================
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Only the server box is trimmed in place; the other fields are trimmed when copied into
        ' Main.
        Me.TxServer.Text = Me.TxServer.Text.Trim

        Me.IsConnectionOK = False

        If Me.TxServer.Text.Trim.Length < 1 Then
            MsgBox("Please select Server", vbOKOnly, RalmeVio.Main.C_MED)
            Exit Sub
        End If
        If Me.TxUserId.Text.Trim.Length < 1 Then
            MsgBox("Please Enter Username", vbOKOnly, RalmeVio.Main.C_MED)
            Exit Sub
        End If
        ' An empty or non-numeric port becomes 3306 before the test, so CInt in _TestConnection
        ' gets a number.
        If Me.TxDbPort.Text.Trim.Length < 1 Or Not IsNumeric(Me.TxDbPort.Text.Trim) Then
            Me.TxDbPort.Text = "3306"
        End If
        If Me.CmDbs.Text.Trim.Length < 1 Then
            Me.CmDbs.Text = "PHBDATA"
        End If

        RalmeVio.Main.WaitShow()

        ' The test uses the untrimmed user id, password and port text from the controls.
        If Not Me._TestConnection() Then
            RalmeVio.Main.WaitDelete()
            Exit Sub
        End If

        ' Kept so that a failed create below puts the old settings back.
        Dim aOld() As String = {RalmeVio.Main.DbServer, RalmeVio.Main.DbUserId, RalmeVio.Main.DbPassWord, RalmeVio.Main.DbName, RalmeVio.Main.DbPort, RalmeVio.Main.DbPooling}
        RalmeVio.Main.DbServer = Me.TxServer.Text.Trim
        RalmeVio.Main.DbUserId = Me.TxUserId.Text.Trim
        RalmeVio.Main.DbPassWord = Me.TxPassword.Text.Trim
        RalmeVio.Main.DbName = Me.CmDbs.Text.Trim
        RalmeVio.Main.DbPort = Me.TxDbPort.Text.Trim

        ' Cleared once Main holds the new values, but refreshed only on the success path, not when
        ' the database step fails.
        SamplePracticeGuard.Clear()

        If Me.ChPooling.Checked Then
            RalmeVio.Main.DbPooling = "TRUE"
        Else
            RalmeVio.Main.DbPooling = "FALSE"
        End If

        ' Main already holds the new settings here. If this fails, the old settings are put back,
        ' the INI file is not written and the dialog stays open.
        If Not RalmeVio.Main.CheckCreateDataBase(RalmeVio.Main.DbName) Then
            RalmeVio.Main.WaitDelete()
            MsgBox("Cannot create database " & RalmeVio.Main.DbName & ".")
            ' The restore indexes follow the order in which aOld was filled.
            RalmeVio.Main.DbServer = aOld(0) : RalmeVio.Main.DbUserId = aOld(1) : RalmeVio.Main.DbPassWord = aOld(2)
            RalmeVio.Main.DbName = aOld(3) : RalmeVio.Main.DbPort = aOld(4) : RalmeVio.Main.DbPooling = aOld(5)
            Exit Sub
        End If
        Me.IsConnectionOK = True
        Me.Cursor = Cursors.WaitCursor


        Dim oIni As New FileIni

        oIni.LoadINI(RalmeVio.Main.IniFilePath & RalmeVio.Main.IniFile)

        oIni.SetValue("SERVER", Main.DbServer)
        oIni.SetValue("USERID", Main.DbUserId)
        ' The password is never written in plain text; an empty password, or a failed encryption,
        ' is stored as an empty string.
        oIni.SetValue("PASSWORD", GetEncryptedPassword(Main.DbPassWord))
        oIni.SetValue("DATABASE", Main.DbName)
        oIni.SetValue("POOLING", Main.DbPooling)
        oIni.SetValue("PORT", Main.DbPort)
        oIni.SetValue("BACKUPPATH", RalmeVio.Main.BackupPath)

        oIni.SaveINI(RalmeVio.Main.IniFilePath & RalmeVio.Main.IniFile)

        RalmeVio.Main.IsNeedReRun = True

        SamplePracticeGuard.RefreshCurrentDatabaseIdentity()

        RalmeVio.Main.WaitDelete()
        Me.Cursor = Cursors.Default
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        Return

    End Sub
    '========================================================================================
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click

        ' When IsReindex is set, End stops the whole process right after the message, so Close is
        ' never reached.
        If RalmeVio.Main.IsReindex Then
            RalmeVio.Main.Msg("Connection not set properly, application will be terminated.")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    '==================================================================================================================================
    Private Sub BtTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtTestConnection.Click

        If Me._TestConnection() Then
            MsgBox("Connection Succeeded")
            ' The list is read from Main.MySQLDatabases, not queried again here.
            CmDbs.DataSource = RalmeVio.Main.MySQLDatabases
        End If
    End Sub
    '==================================================================================================================================
    Private Sub BtRemoteSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRemoteSupport.Click
        RalmeVio.Main.LaunchRemoteSupport()
    End Sub
    '==================================================================================================================================
    Private Function GetEncryptedPassword(ByVal Password As String) As String
        ' An empty password returns early, so no cryptor is created.
        If Password.Length = 0 Then
            Return ""
        End If
        Dim xCryptor As System.Security.Cryptography.ICryptoTransform
        xCryptor = RalmeVio.Main.getUserXXCryptor(True)
        Dim BufferIn(29) As Byte
        Dim aEncPwd As String
        Dim aEncBytes(29) As Byte
        Dim asciiEncoding As New System.Text.ASCIIEncoding()

        ' Padding gives a fixed 30-byte block for short passwords, e.g. "abc" plus 27 spaces;
        ' longer passwords give more bytes, and non-ASCII characters become '?'.
        BufferIn = asciiEncoding.GetBytes(Password.PadRight(30))
        aEncPwd = ""
        Try
            aEncBytes = RalmeVio.Main.processUserCrypto(BufferIn, xCryptor)
            ' Base64 keeps the encrypted bytes safe to store as INI text.
            aEncPwd = System.Convert.ToBase64String(aEncBytes, 0, aEncBytes.Length)
        Catch
            aEncPwd = ""
        End Try
        Return aEncPwd

    End Function
    '==================================================================================================================================
    Private Function _TestConnection() As Boolean

        Try
            ' The port text is only checked in Save, so a non-numeric or too-large port from the
            ' test button makes CInt throw; that is caught and its message shown.
            If RalmeVio.Main.TestConnection(Me.TxServer.Text, Me.TxUserId.Text, Me.TxPassword.Text, CInt(Me.TxDbPort.Text), Me.ChPooling.Checked) Then
                Return True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        ' A plain False from TestConnection shows no message here.
        Return False

    End Function
End Class
