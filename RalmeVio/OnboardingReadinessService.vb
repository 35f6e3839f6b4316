' Measures a database's billing setup by running twelve COUNT queries against setup tables and
' turning each into a yes/no flag. LoadCurrent counts through the application's data manager and
' LoadForDatabase through a new connection to a named database; both pass a counting function to
' LoadWithCounter, so one query set and one scoring serve either path. The flags yield a
' paper-ready verdict and a percentage, which the two helpers turn into a label and a setup step
' index.
Imports MySql.Data.MySqlClient

''' <summary>
''' Plain result holder filled only by LoadWithCounter; each Has flag is true when at least one
''' matching row exists.
''' </summary>
Friend Class OnboardingReadinessStatus
    Friend HasFacility As Boolean
    Friend HasProvider As Boolean
    Friend HasProviderNpi As Boolean
    Friend HasPlaceOfService As Boolean
    Friend HasProcedureCodes As Boolean
    Friend HasFeeSchedule As Boolean
    Friend HasFacilityPhone As Boolean
    Friend HasTaxonomy As Boolean
    Friend HasCompanyName As Boolean
    Friend HasCompanyAddress As Boolean
    Friend HasCompanyPhone As Boolean
    Friend HasCompanyEmail As Boolean
    Friend IsPaperReady As Boolean
    ''' <summary>
    ''' Share of the twelve flags that are true, rounded to 0..100; IsPaperReady needs all twelve.
    ''' </summary>
    Friend Percent As Integer
End Class

Friend Module OnboardingReadinessService
    Friend Function LoadCurrent() As OnboardingReadinessStatus
        Return LoadWithCounter(Function(sql) Main.DM.GetDataCount(sql))
    End Function

    Friend Function LoadForDatabase(databaseName As String) As OnboardingReadinessStatus
        ' Returns Nothing on a missing data manager or blank name, which GetStatusText shows as
        ' "Continue Setup".
        If Main.DM Is Nothing OrElse databaseName.Trim().Length = 0 Then Return Nothing

        Using conn = Main.DM.GetNewConnection(databaseName.Trim())
            Return LoadWithCounter(Function(sql) ExecuteCount(conn, sql))
        End Using
    End Function

    Friend Function GetStatusText(readiness As OnboardingReadinessStatus) As String
        If readiness Is Nothing Then Return "Continue Setup"
        ' Percent reaches 0 or 100 only with none or all twelve flags set; 1 of 12 shows "8% Ready
        ' to Bill".
        If readiness.Percent <= 0 Then Return "Setup Not Started"
        If readiness.Percent >= 100 Then Return "Ready to Bill"
        Return readiness.Percent.ToString() & "% Ready to Bill"
    End Function

    Friend Function GetFirstIncompleteSetupStep(readiness As OnboardingReadinessStatus) As Integer
        If readiness Is Nothing Then Return 0
        ' Checks only some flags, so it can return 4 while IsPaperReady is false, e.g. with no fee
        ' schedule.
        If Not (readiness.HasCompanyName AndAlso readiness.HasCompanyAddress) Then Return 0
        If Not (readiness.HasFacility AndAlso readiness.HasPlaceOfService) Then Return 1
        If Not (readiness.HasProvider AndAlso readiness.HasProviderNpi) Then Return 2
        If Not readiness.HasProcedureCodes Then Return 3
        Return 4
    End Function

    Private Function LoadWithCounter(getCount As Func(Of String, Integer)) As OnboardingReadinessStatus
        Dim result As New OnboardingReadinessStatus()
        result.HasFacility = getCount("SELECT COUNT(*) FROM FACILITY") > 0
        result.HasProvider = getCount("SELECT COUNT(*) FROM PHYS WHERE PROVIDER<>0") > 0
        ' Provider flags only count PHYS rows with nonzero PROVIDER, and NULL or blank text counts
        ' as missing.
        result.HasProviderNpi = getCount("SELECT COUNT(*) FROM PHYS WHERE PROVIDER<>0 AND TRIM(IFNULL(PROVNPI,''))<>''") > 0
        result.HasPlaceOfService = getCount("SELECT COUNT(*) FROM FACILITY WHERE IFNULL(IDSERVPL,0)>0") > 0
        result.HasProcedureCodes = getCount("SELECT COUNT(*) FROM PROCCODE") > 0
        result.HasFeeSchedule = getCount("SELECT COUNT(*) FROM PHYSFEES") > 0
        result.HasFacilityPhone = getCount("SELECT COUNT(*) FROM FACILITY WHERE TRIM(IFNULL(PHONE,''))<>''") > 0
        result.HasTaxonomy = getCount("SELECT COUNT(*) FROM PHYS WHERE PROVIDER<>0 AND TRIM(IFNULL(TAXONOMY,''))<>''") > 0
        result.HasCompanyName = getCount("SELECT COUNT(*) FROM SYSINFO WHERE TRIM(IFNULL(NAME,''))<>''") > 0
        ' The address counts only when street, city, state and ZIP are all filled in on the same
        ' SYSINFO row.
        result.HasCompanyAddress = getCount("SELECT COUNT(*) FROM SYSINFO WHERE TRIM(IFNULL(ADDRESS1,''))<>'' AND TRIM(IFNULL(CITY,''))<>'' AND IFNULL(IDSTATE,0)>0 AND TRIM(IFNULL(ZIP,''))<>''") > 0
        result.HasCompanyPhone = getCount("SELECT COUNT(*) FROM SYSINFO WHERE TRIM(IFNULL(PHONE,''))<>''") > 0
        result.HasCompanyEmail = getCount("SELECT COUNT(*) FROM SYSINFO WHERE TRIM(IFNULL(EMAIL,''))<>''") > 0

        Dim companyReady As Boolean = result.HasCompanyName AndAlso result.HasCompanyAddress AndAlso result.HasCompanyPhone AndAlso result.HasCompanyEmail
        Dim facilityReady As Boolean = result.HasFacility AndAlso result.HasPlaceOfService AndAlso result.HasFacilityPhone
        Dim providerReady As Boolean = result.HasProvider AndAlso result.HasProviderNpi AndAlso result.HasTaxonomy
        Dim chargeMasterReady As Boolean = result.HasProcedureCodes AndAlso result.HasFeeSchedule
        result.IsPaperReady = companyReady AndAlso facilityReady AndAlso providerReady AndAlso chargeMasterReady

        Dim completed As Integer = 0
        If result.HasCompanyName Then completed += 1
        If result.HasCompanyAddress Then completed += 1
        If result.HasCompanyPhone Then completed += 1
        If result.HasCompanyEmail Then completed += 1
        If result.HasFacility Then completed += 1
        If result.HasPlaceOfService Then completed += 1
        If result.HasFacilityPhone Then completed += 1
        If result.HasProvider Then completed += 1
        If result.HasProviderNpi Then completed += 1
        If result.HasTaxonomy Then completed += 1
        If result.HasProcedureCodes Then completed += 1
        If result.HasFeeSchedule Then completed += 1
        ' Division is floating point and CInt rounds to the nearest integer, so 7 of 12 gives
        ' 58.33 and then 58.
        result.Percent = CInt(completed / 12 * 100)
        Return result
    End Function

    Private Function ExecuteCount(conn As MySqlConnection, sql As String) As Integer
        Using cmd As New MySqlCommand(sql, conn)
            Dim value As Object = cmd.ExecuteScalar()
            ' An empty or NULL scalar counts as zero rows, matching the > 0 checks.
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return 0
            Return Convert.ToInt32(value)
        End Using
    End Function
End Module
