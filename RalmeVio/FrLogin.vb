''' <summary>
''' The login dialog: user id and password are checked by SC.Login against the USERS table. With a
''' database name the login is to that database, which is opened first. CRetVal is C_OK after a
''' successful login and empty otherwise.
''' </summary>
Public Class FrLogin

    Private sDatabaseName As String = ""

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = "Login - " & Main.C_MED
        Main.CRetVal = ""
    End Sub

    Sub New(ByVal sDbName As String)
        Me.New()
        sDatabaseName = If(sDbName, "").Trim
        If sDatabaseName.Length > 0 Then LbDatabase.Text = "Database: " & sDatabaseName
    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        If Me.TxUserId.Text.Trim.Length = 0 Then
            Me.TxUserId.Focus()
            Exit Sub
        End If
        ' The users are those of the database asked for, so it is opened before the check.
        If sDatabaseName.Length > 0 AndAlso Not Main.SwitchToEvaluationDatabase(sDatabaseName, Main.EvaluationLoginPersistSelection) Then
            MsgBox("Database " & sDatabaseName & " cannot be opened.", Main.CStl(MsgBoxStyle.Exclamation), Main.C_MED)
            Exit Sub
        End If
        If Main.SC.Login(Me.TxUserId.Text.Trim, Me.TxPassword.Text.Trim) Then
            Main.CRetVal = Main.C_OK
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("Wrong user id or password.", Main.CStl(MsgBoxStyle.Exclamation), Main.C_MED)
            Me.TxPassword.Text = ""
            Me.TxPassword.Focus()
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Main.CRetVal = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
