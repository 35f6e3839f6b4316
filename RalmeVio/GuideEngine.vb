' Keeps per-user guide state in a MySQL table that each public call first creates if it is absent.
' A row is keyed by user, guide type, screen, guide key and app version under a unique key. So
' each combination has at most one row, and a new version string starts with none. ShouldShowGuide
' reads the dismissal date, while MarkGuideSeen and DismissGuide share one insert-or-update
' statement. Those three swallow database errors, but the reset calls throw instead.
Imports MySql.Data.MySqlClient

Module GuideEngine
    Public Const GuideTypeWhatsNew As String = "WhatsNew"
    Public Const GuideTypeGettingStarted As String = "GettingStarted"

    Public Const DismissTypeGotIt As String = "GotIt"
    Public Const DismissTypeDismissed As String = "Dismissed"
    Public Const DismissTypeRemindLater As String = "RemindLater"

    ''' <summary>
    ''' True when there is no row (ExecuteScalar gives Nothing) or when DISMISSED_DATE is NULL
    ''' (DBNull), so a seen date alone never hides the guide. Any failure, including the table
    ''' check, yields False.
    ''' </summary>
    Public Function ShouldShowGuide(userId As Integer, guideType As String, screenName As String, guideKey As String, appVersion As String) As Boolean
        If Not EnsureGuideTableExists() Then Return False

        Try
            Dim dismissedDate = GetGuideDismissedDate(userId, guideType, screenName, guideKey, appVersion)
            Return dismissedDate Is Nothing OrElse IsDBNull(dismissedDate)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets SEEN_DATE only once and leaves the dismissal fields untouched.
    ''' </summary>
    Public Sub MarkGuideSeen(userId As Integer, guideType As String, screenName As String, guideKey As String, appVersion As String)
        If Not EnsureGuideTableExists() Then Return

        Try
            UpsertGuideState(userId, guideType, screenName, guideKey, appVersion, "", True, False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stamps the dismissal and its type, replacing both on repeat calls. After this,
    ''' ShouldShowGuide is False for this key and version only.
    ''' </summary>
    Public Sub DismissGuide(userId As Integer, guideType As String, screenName As String, guideKey As String, appVersion As String, dismissType As String)
        If Not EnsureGuideTableExists() Then Return

        Try
            UpsertGuideState(userId, guideType, screenName, guideKey, appVersion, dismissType, True, True)
        Catch
        End Try
    End Sub

    Public Sub ResetGuideForUser(userId As Integer)
        ' Unlike the calls above, the resets fail loudly; GuideScreenChrome catches the exception
        ' and shows its message.
        If Not EnsureGuideTableExists() Then Throw New InvalidOperationException("Guide state table is not available.")

        ' Deleting this user's rows makes every guide show again for them on every screen and
        ' version.
        Using cmd As New MySqlCommand("DELETE FROM USER_GUIDE_STATE WHERE USERID = @USERID", DM.GetConnection)
            cmd.Parameters.Add("@USERID", MySqlDbType.Int32).Value = userId
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub ResetGuideForScreen(userId As Integer, screenName As String)
        If Not EnsureGuideTableExists() Then Throw New InvalidOperationException("Guide state table is not available.")

        Using cmd As New MySqlCommand("DELETE FROM USER_GUIDE_STATE WHERE USERID = @USERID AND SCREEN_NAME = @SCREEN_NAME", DM.GetConnection)
            cmd.Parameters.Add("@USERID", MySqlDbType.Int32).Value = userId
            cmd.Parameters.Add("@SCREEN_NAME", MySqlDbType.VarChar).Value = screenName
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub ResetAllGuides()
        If Not EnsureGuideTableExists() Then Throw New InvalidOperationException("Guide state table is not available.")

        ' Affects all users, not only the caller.
        Using cmd As New MySqlCommand("DELETE FROM USER_GUIDE_STATE", DM.GetConnection)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' CREATE TABLE IF NOT EXISTS does nothing once the table exists. Any exception becomes False,
    ''' letting each caller choose between hiding quietly and throwing.
    ''' </summary>
    Private Function EnsureGuideTableExists() As Boolean
        Dim sql As String =
            "CREATE TABLE IF NOT EXISTS USER_GUIDE_STATE (" &
            "ID INT NOT NULL AUTO_INCREMENT," &
            "USERID INT NOT NULL," &
            "GUIDE_TYPE VARCHAR(50) NOT NULL," &
            "SCREEN_NAME VARCHAR(100) NOT NULL," &
            "GUIDE_KEY VARCHAR(150) NOT NULL," &
            "APP_VERSION VARCHAR(25) NOT NULL," &
            "DISMISS_TYPE VARCHAR(50) NOT NULL," &
            "SEEN_DATE DATETIME NULL," &
            "DISMISSED_DATE DATETIME NULL," &
            "CREATED_DATE DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP," &
            "PRIMARY KEY (ID)," &
            "UNIQUE KEY UX_USER_GUIDE (USERID, GUIDE_TYPE, SCREEN_NAME, GUIDE_KEY, APP_VERSION)" &
            ")"

        Try
            Using cmd As New MySqlCommand(sql, DM.GetConnection)
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when no row matches, DBNull for an undismissed row, or else the dismissal
    ''' date.
    ''' </summary>
    Private Function GetGuideDismissedDate(userId As Integer, guideType As String, screenName As String, guideKey As String, appVersion As String) As Object
        Dim sql As String = "SELECT DISMISSED_DATE FROM USER_GUIDE_STATE " &
                            "WHERE USERID = @USERID AND GUIDE_TYPE = @GUIDE_TYPE AND SCREEN_NAME = @SCREEN_NAME AND GUIDE_KEY = @GUIDE_KEY AND APP_VERSION = @APP_VERSION LIMIT 1"

        Using cmd As New MySqlCommand(sql, DM.GetConnection)
            AddGuideKeyParameters(cmd, userId, guideType, screenName, guideKey, appVersion)
            Return cmd.ExecuteScalar
        End Using
    End Function

    ''' <summary>
    ''' Inserts a row or, when the unique key already exists, updates it; setSeen and setDismissed
    ''' choose the SQL text rather than parameter values. From MarkGuideSeen (True, False), a new
    ''' row gets SEEN_DATE NOW() and DISMISSED_DATE NULL, and an existing row keeps its first
    ''' SEEN_DATE via IFNULL plus its dismiss fields. From DismissGuide (True, True), both dates are
    ''' set, and on update DISMISS_TYPE and DISMISSED_DATE are replaced.
    ''' </summary>
    Private Sub UpsertGuideState(userId As Integer, guideType As String, screenName As String, guideKey As String, appVersion As String, dismissType As String, setSeen As Boolean, setDismissed As Boolean)
        Dim sql As String =
            "INSERT INTO USER_GUIDE_STATE (USERID, GUIDE_TYPE, SCREEN_NAME, GUIDE_KEY, APP_VERSION, DISMISS_TYPE, SEEN_DATE, DISMISSED_DATE) " &
            "VALUES (@USERID, @GUIDE_TYPE, @SCREEN_NAME, @GUIDE_KEY, @APP_VERSION, @DISMISS_TYPE, " & If(setSeen, "NOW()", "NULL") & ", " & If(setDismissed, "NOW()", "NULL") & ") " &
            "ON DUPLICATE KEY UPDATE " &
            "SEEN_DATE = " & If(setSeen, "IFNULL(SEEN_DATE, NOW())", "SEEN_DATE") & ", " &
            "DISMISS_TYPE = " & If(setDismissed, "@DISMISS_TYPE", "DISMISS_TYPE") & ", " &
            "DISMISSED_DATE = " & If(setDismissed, "NOW()", "DISMISSED_DATE")

        Using cmd As New MySqlCommand(sql, DM.GetConnection)
            AddGuideKeyParameters(cmd, userId, guideType, screenName, guideKey, appVersion)
            ' Bound on every call because the VALUES list always uses @DISMISS_TYPE for the NOT
            ' NULL column, even when the update clause keeps the old type.
            cmd.Parameters.Add("@DISMISS_TYPE", MySqlDbType.VarChar).Value = dismissType
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddGuideKeyParameters(cmd As MySqlCommand, userId As Integer, guideType As String, screenName As String, guideKey As String, appVersion As String)
        cmd.Parameters.Add("@USERID", MySqlDbType.Int32).Value = userId
        cmd.Parameters.Add("@GUIDE_TYPE", MySqlDbType.VarChar).Value = guideType
        cmd.Parameters.Add("@SCREEN_NAME", MySqlDbType.VarChar).Value = screenName
        cmd.Parameters.Add("@GUIDE_KEY", MySqlDbType.VarChar).Value = guideKey
        cmd.Parameters.Add("@APP_VERSION", MySqlDbType.VarChar).Value = appVersion
    End Sub
End Module
