''' <summary>
''' The enterprise licence check. An enterprise licence must be signed, and no key to verify or
''' sign one is part of this program, so no licence is ever found valid: TryLoad and ImportLicense
''' refuse with the reason, and GenerateEnterpriseLicense says no signing key is at hand.
''' Apply puts a valid licence into force (its seats are LC_AllowedUsers, which
''' EnterpriseUserSetupManager counts against).
''' </summary>
Friend NotInheritable Class EnterpriseLicenseManager

    Private Const NO_KEY_REASON As String = "No enterprise license verification key is available in this installation."

    Friend Class Result
        Friend IsValid As Boolean = False
        Friend LicenseLoadedSuccessfully As Boolean = False
        Friend Reason As String = ""
        Friend CustomerName As String = ""
        Friend ExpirationDate As Date = Nothing
        Friend LicensedUserCount As Integer = 0
        Friend InstallationGuid As String = ""
        Friend LicenseType As String = ""
        Friend SupportPlan As String = ""
        Friend Modules As String = ""
    End Class

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The installed enterprise licence. None can be installed (ImportLicense refuses every one),
    ''' so the result is never valid.
    ''' </summary>
    Friend Shared Function TryLoad() As Result
        Dim oResult As New Result
        oResult.Reason = "No enterprise license is installed."
        Try
            oResult.InstallationGuid = SamplePracticeGuard.CurrentDatabaseIdentity.DatabaseGuid
        Catch
            oResult.InstallationGuid = ""
        End Try
        Return oResult
    End Function

    Friend Shared Function GetCurrentStatus() As Result
        Return TryLoad()
    End Function

    ''' <summary>
    ''' Puts a valid licence into force; a result that is not valid changes nothing.
    ''' </summary>
    Friend Shared Sub Apply(ByVal oResult As Result)
        If oResult Is Nothing OrElse Not oResult.IsValid Then Exit Sub
        Main.IsEnterpriseLicenseMode = True
        Main.LC_AllowedUsers = oResult.LicensedUserCount
    End Sub

    ''' <summary>
    ''' Verifies and installs a licence text; without a verification key every text is refused.
    ''' </summary>
    Friend Shared Function ImportLicense(ByVal sLicenseText As String, ByRef sMessage As String) As Boolean
        If sLicenseText Is Nothing OrElse sLicenseText.Trim.Length = 0 Then
            sMessage = "The license file is empty."
        Else
            sMessage = "The enterprise license signature cannot be verified. " & NO_KEY_REASON
        End If
        Return False
    End Function

    Friend Shared Function GenerateEnterpriseLicense(ByVal sCustomerName As String, ByVal nTier As Integer, ByVal sLicenseType As String,
                                                    ByVal nTrialDays As Integer, ByVal sSupportPlan As String,
                                                    ByRef sLicenseText As String, ByRef sMessage As String) As Boolean
        sLicenseText = ""
        sMessage = "No enterprise license signing key is available in this installation; a license cannot be generated here."
        Return False
    End Function

End Class
