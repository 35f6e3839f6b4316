' Runs an anonymous trial on this machine: it decides when a countdown notice or required
' registration applies, posts a registration form as JSON over HTTPS, and can start the installed
' uninstaller. The trial stage comes from remaining usage days, or from the UTC time the anonymous
' trial began when a saved state is passed in. That state is a JSON file under the common
' application data folder, and it resets whenever the hashed machine identifier or the product
' version changes. A normal sequence is LoadState, then GetEffectiveTrialStage with that state,
' then SubmitRegistration, which writes the Registered flag through LoadState and SaveState. The
' uninstaller is found by scoring matching entries under the registry Uninstall keys.
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports Newtonsoft.Json
Imports Microsoft.Win32

''' <summary>
''' Result of a stage calculation. TrialDay starts at 1, and RequiresRegistration turns on after the
''' seventh day.
''' </summary>
Friend Class TrialRegistrationStage
    Friend IsExpired As Boolean = False
    Friend TrialDay As Integer = 1
    Friend RequiresRegistration As Boolean = False
    Friend IsOptionalReminderWindow As Boolean = False
    Friend ShouldShowCountdownNotice As Boolean = False
    Friend CountdownNoticeText As String = ""
    ''' <summary>
    ''' Zero means no notice; 1 to 4 rise in urgency, with 4 meaning under 24 hours left before
    ''' registration is required.
    ''' </summary>
    Friend CountdownNoticeLevel As Integer = 0
    Friend RemainingUsageDays As Integer = 0
    Friend DemoModeDays As Integer = 30
End Class

''' <summary>
''' Raw form values. LastName and CompanyPractice are optional and are sent as "Not provided" when
''' blank; the other fields are sent trimmed.
''' </summary>
Friend Class TrialRegistrationInput
    Friend FirstName As String = ""
    Friend LastName As String = ""
    Friend BusinessEmail As String = ""
    Friend CompanyPractice As String = ""
    Friend Phone As String = ""
    Friend OfficeType As String = ""
End Class

Friend Class TrialRegistrationSubmitResult
    Friend Success As Boolean = False
    Friend Message As String = ""
End Class

''' <summary>
''' Fields serialization makes Newtonsoft read and write these Friend fields directly, which its
''' default public-member rule would not do.
''' </summary>
<JsonObject(MemberSerialization.Fields)>
Friend Class TrialRegistrationState
    Friend Registered As Boolean = False
    ''' <summary>
    ''' Date.MinValue marks "not set" for every date in this state, and the code checks for that
    ''' value rather than for Nothing.
    ''' </summary>
    Friend RegisteredAtUtc As Date = Date.MinValue
    Friend AnonymousTrialStartedAtUtc As Date = Date.MinValue
    Friend InstallationMachineIdentifier As String = ""
    Friend ProductVersion As String = ""
    ''' <summary>
    ''' Holds a local calendar date from Date.Today; only its date part is compared.
    ''' </summary>
    Friend LastReminderDate As Date = Date.MinValue
End Class

Friend Class TrialRegistrationManager
    Private Const TrialRegistrationEndpointKey As String = "TrialRegistrationEndpointUrl"

    ''' <summary>
    ''' Day-count version of the stage. Example: demoModeDays 30 and remainingUsageDays 26 give
    ''' TrialDay 5 and 3 days before registration, so the level-2 notice is set; 23 remaining gives
    ''' day 8, which requires registration and shows no notice.
    ''' </summary>
    Friend Shared Function GetTrialStage(remainingUsageDays As Integer, demoModeDays As Integer, isEvaluationExpired As Boolean) As TrialRegistrationStage
        Dim stage As New TrialRegistrationStage
        stage.IsExpired = isEvaluationExpired
        stage.RemainingUsageDays = remainingUsageDays
        ' The stage keeps the caller's raw values, and the corrected locals below are used only
        ' for the arithmetic.
        stage.DemoModeDays = demoModeDays

        ' A zero or negative demo length falls back to 30 days for the calculations that follow.
        If demoModeDays <= 0 Then
            demoModeDays = 30
        End If

        If remainingUsageDays < 0 Then
            remainingUsageDays = 0
        End If

        ' An expired evaluation reports the day after the demo length and leaves the registration
        ' and notice flags off.
        If isEvaluationExpired Then
            stage.TrialDay = demoModeDays + 1
            Return stage
        End If

        ' Counts the day up as remaining days fall, clamped to the range 1 to demoModeDays.
        stage.TrialDay = Math.Min(demoModeDays, Math.Max(1, demoModeDays - remainingUsageDays + 1))
        stage.RequiresRegistration = stage.TrialDay > 7
        stage.IsOptionalReminderWindow = False

        ' Days left before day 8, the first day that needs registration. A notice appears once
        ' this is 5 or fewer, which is from day 3 through day 7.
        Dim daysRemainingBeforeRegistration As Integer = Math.Max(0, 8 - stage.TrialDay)
        If Not stage.RequiresRegistration AndAlso daysRemainingBeforeRegistration <= 5 Then
            stage.ShouldShowCountdownNotice = True

            If daysRemainingBeforeRegistration <= 0 Then
                stage.CountdownNoticeText = "Your anonymous trial access has less than 24 hours remaining. Registration will be required to continue."
                stage.CountdownNoticeLevel = 4
            ElseIf daysRemainingBeforeRegistration <= 1 Then
                stage.CountdownNoticeText = "Your anonymous trial access has 1 day remaining. Registration will be required to continue."
                stage.CountdownNoticeLevel = 3
            ElseIf daysRemainingBeforeRegistration <= 3 Then
                stage.CountdownNoticeText = "Your anonymous trial access has " & daysRemainingBeforeRegistration.ToString() & " days remaining. Registration will be required soon."
                stage.CountdownNoticeLevel = 2
            Else
                stage.CountdownNoticeText = "Your anonymous trial access has " & daysRemainingBeforeRegistration.ToString() & " days remaining."
                stage.CountdownNoticeLevel = 1
            End If
        End If

        Return stage
    End Function

    ''' <summary>
    ''' The overload without state returns the day-count stage unchanged.
    ''' </summary>
    Friend Shared Function GetEffectiveTrialStage(remainingUsageDays As Integer, demoModeDays As Integer, isEvaluationExpired As Boolean) As TrialRegistrationStage
        Return GetTrialStage(remainingUsageDays, demoModeDays, isEvaluationExpired)
    End Function

    ''' <summary>
    ''' Clock-based stage. When a saved state is given and the evaluation has not expired, TrialDay,
    ''' RequiresRegistration and the notice fields are recomputed from the hours elapsed since the
    ''' persisted anonymous start.
    ''' </summary>
    Friend Shared Function GetEffectiveTrialStage(remainingUsageDays As Integer, demoModeDays As Integer, isEvaluationExpired As Boolean, state As TrialRegistrationState) As TrialRegistrationStage
        Dim stage As TrialRegistrationStage = GetEffectiveTrialStage(remainingUsageDays, demoModeDays, isEvaluationExpired)
        If stage.IsExpired OrElse state Is Nothing Then
            Return stage
        End If

        ' The first call for a fresh state starts the clock now and saves it, so later launches
        ' measure from the same instant.
        If state.AnonymousTrialStartedAtUtc = Date.MinValue Then
            state.AnonymousTrialStartedAtUtc = Date.UtcNow
            SaveState(state)
        End If

        Dim elapsedSinceAnonymousTrialStart As TimeSpan = Date.UtcNow.Subtract(state.AnonymousTrialStartedAtUtc)
        ' If the system clock is earlier than the saved start, elapsed time is treated as zero,
        ' giving day 1.
        If elapsedSinceAnonymousTrialStart.TotalSeconds < 0 Then
            elapsedSinceAnonymousTrialStart = TimeSpan.Zero
        End If

        ' Example: 2.5 days elapsed gives Floor(2.5) + 1 = day 3.
        stage.TrialDay = CInt(Math.Floor(elapsedSinceAnonymousTrialStart.TotalDays)) + 1
        If stage.TrialDay < 1 Then
            stage.TrialDay = 1
        End If
        ' The cap applies only for a positive demo length; unlike GetTrialStage, no default of 30
        ' is used here.
        If demoModeDays > 0 AndAlso stage.TrialDay > demoModeDays Then
            stage.TrialDay = demoModeDays
        End If

        ' Registration follows a full 168 hours, not the day number: 6.9 days elapsed is day 7 and
        ' still anonymous.
        stage.RequiresRegistration = elapsedSinceAnonymousTrialStart.TotalDays >= 7
        stage.IsOptionalReminderWindow = False
        ' Clears the notice produced by the day-count stage so that only the clock decides it.
        stage.ShouldShowCountdownNotice = False
        stage.CountdownNoticeText = ""
        stage.CountdownNoticeLevel = 0

        If Not stage.RequiresRegistration Then
            ' Example: 78 hours elapsed leaves 90 hours, which is within 120, so a notice is set.
            ' The notice starts once 48 hours have passed.
            Dim hoursRemainingBeforeRegistration As Double = (7 * 24) - elapsedSinceAnonymousTrialStart.TotalHours
            If hoursRemainingBeforeRegistration <= (5 * 24) Then
                stage.ShouldShowCountdownNotice = True

                If hoursRemainingBeforeRegistration < 24 Then
                    stage.CountdownNoticeText = "Your anonymous trial access has less than 24 hours remaining. Registration will be required to continue."
                    stage.CountdownNoticeLevel = 4
                Else
                    ' Ceiling counts a partial day as a whole one: 90 hours gives 4 days and level
                    ' 1, 25 hours gives 2 days and level 2, and exactly 24 hours gives 1 day and
                    ' level 3.
                    Dim daysRemainingBeforeRegistration As Integer = CInt(Math.Ceiling(hoursRemainingBeforeRegistration / 24.0))
                    If daysRemainingBeforeRegistration <= 1 Then
                        stage.CountdownNoticeText = "Your anonymous trial access has 1 day remaining. Registration will be required to continue."
                        stage.CountdownNoticeLevel = 3
                    ElseIf daysRemainingBeforeRegistration <= 3 Then
                        stage.CountdownNoticeText = "Your anonymous trial access has " & daysRemainingBeforeRegistration.ToString() & " days remaining. Registration will be required soon."
                        stage.CountdownNoticeLevel = 2
                    Else
                        stage.CountdownNoticeText = "Your anonymous trial access has " & daysRemainingBeforeRegistration.ToString() & " days remaining."
                        stage.CountdownNoticeLevel = 1
                    End If
                End If
            End If
        End If

        Return stage
    End Function

    ''' <summary>
    ''' Reads the saved state, then ties it to the given identifier and product version. A missing,
    ''' unreadable or malformed file yields a fresh state. A fresh state has empty identifiers, so
    ''' it always takes the mismatch path below and is stamped with the current values. Nothing is
    ''' written here; the next SaveState persists the result.
    ''' </summary>
    Friend Shared Function LoadState(installationMachineIdentifier As String, productVersion As String) As TrialRegistrationState
        Dim state As TrialRegistrationState = Nothing

        Try
            Dim stateFilePath As String = GetStateFilePath()

            If File.Exists(stateFilePath) Then
                state = JsonConvert.DeserializeObject(Of TrialRegistrationState)(File.ReadAllText(stateFilePath, Encoding.UTF8))
            End If
        Catch
            ' Any read or parse error is treated as if no state were saved.
            state = Nothing
        End Try

        If state Is Nothing Then
            state = New TrialRegistrationState()
        End If

        ' Trimmed, case-insensitive comparison. A different machine or product version clears
        ' registration, trial start and reminder date, so a new version starts a new anonymous
        ' trial.
        If String.Compare(state.InstallationMachineIdentifier.Trim(), installationMachineIdentifier.Trim(), True) <> 0 OrElse String.Compare(state.ProductVersion.Trim(), productVersion.Trim(), True) <> 0 Then
            state.Registered = False
            state.RegisteredAtUtc = Date.MinValue
            state.AnonymousTrialStartedAtUtc = Date.MinValue
            state.LastReminderDate = Date.MinValue
            state.InstallationMachineIdentifier = installationMachineIdentifier.Trim()
            state.ProductVersion = productVersion.Trim()
        End If

        Return state
    End Function

    ''' <summary>
    ''' Reads the file on every call, and returns False after a machine or version change because
    ''' LoadState resets the flag.
    ''' </summary>
    Friend Shared Function IsRegistered(installationMachineIdentifier As String, productVersion As String) As Boolean
        Return LoadState(installationMachineIdentifier, productVersion).Registered
    End Function

    ''' <summary>
    ''' A missing state always shows the reminder and a registered state never does. Otherwise the
    ''' reminder shows at most once per calendar day, based on the date last stored by
    ''' SaveReminderShown.
    ''' </summary>
    Friend Shared Function ShouldShowOptionalReminder(state As TrialRegistrationState, today As Date) As Boolean
        If state Is Nothing Then
            Return True
        End If

        If state.Registered Then
            Return False
        End If

        Return state.LastReminderDate.Date <> today.Date
    End Function

    ''' <summary>
    ''' Stamps today's local date and writes the whole state; returns False for a missing state or a
    ''' failed write.
    ''' </summary>
    Friend Shared Function SaveReminderShown(state As TrialRegistrationState) As Boolean
        If state Is Nothing Then
            Return False
        End If

        state.LastReminderDate = Date.Today
        Return SaveState(state)
    End Function

    ''' <summary>
    ''' The endpoint comes from the config file, and a blank or non-HTTPS value fails before any
    ''' request is built. The form, identity and stage figures are posted as JSON. A 2xx reply leads
    ''' to MarkRegistered, and Success is True only if that local save also succeeds. GetResponse
    ''' throws WebException for protocol errors such as 4xx and 5xx, so those reach the Catch block;
    ''' the Else branch sees only other non-2xx codes that return without an exception.
    ''' </summary>
    Friend Shared Function SubmitRegistration(input As TrialRegistrationInput, stage As TrialRegistrationStage, installationMachineIdentifier As String, productVersion As String) As TrialRegistrationSubmitResult
        Dim result As New TrialRegistrationSubmitResult()
        Dim endpointUrl As String = GetEndpointUrl()

        If endpointUrl.Trim().Length = 0 Then
            result.Message = "Trial registration is not configured. Please contact RalmeVio PM support at 800-555-0100."
            Return result
        End If

        If Not endpointUrl.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            result.Message = "Trial registration requires a secure HTTPS endpoint. Please contact RalmeVio PM support at 800-555-0100."
            Return result
        End If

        Try
            ' These keys are the JSON property names the endpoint receives. The stage values are
            ' the raw inputs stored by GetTrialStage, plus the TrialDay last assigned.
            Dim payload As New Dictionary(Of String, Object)()
            payload("firstName") = input.FirstName.Trim()
            payload("lastName") = GetPayloadOptionalText(input.LastName)
            payload("businessEmail") = input.BusinessEmail.Trim()
            payload("companyPractice") = GetPayloadOptionalText(input.CompanyPractice)
            payload("phone") = input.Phone.Trim()
            payload("officeType") = input.OfficeType.Trim()
            payload("productVersion") = productVersion.Trim()
            payload("installationMachineIdentifier") = installationMachineIdentifier.Trim()
            payload("demoModeDays") = stage.DemoModeDays
            payload("trialDay") = stage.TrialDay
            payload("remainingUsageDays") = stage.RemainingUsageDays
            ' The "o" format writes an ISO 8601 round-trip timestamp ending in Z for UTC.
            payload("submittedAtUtc") = Date.UtcNow.ToString("o")

            Dim requestJson As String = JsonConvert.SerializeObject(payload)
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(endpointUrl), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Accept = "application/json"
            ' The 15000-millisecond limit applies to GetRequestStream and GetResponse.
            request.Timeout = 15000

            Dim payloadBytes() As Byte = Encoding.UTF8.GetBytes(requestJson)
            ' ContentLength must equal the UTF-8 byte count and be set before the request stream
            ' opens; non-ASCII names make the byte count exceed the character count.
            request.ContentLength = payloadBytes.Length

            ' The stream is closed before GetResponse, which completes the request body.
            Using requestStream As Stream = request.GetRequestStream()
                requestStream.Write(payloadBytes, 0, payloadBytes.Length)
            End Using

            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
                If CInt(response.StatusCode) >= 200 AndAlso CInt(response.StatusCode) <= 299 Then
                    ' The server accepted the form but the local marker failed to save, so a
                    ' distinct message is returned and Success stays False.
                    If MarkRegistered(installationMachineIdentifier, productVersion) Then
                        result.Success = True
                        result.Message = "Trial registration completed."
                    Else
                        result.Message = "Trial registration was accepted, but RalmeVio PM could not save the local registration marker."
                    End If
                Else
                    result.Message = "Trial registration was not accepted. Please try again or contact RalmeVio PM support at 800-555-0100."
                End If
            End Using
        Catch ex As Exception
            ' The exception text is appended after a blank line so the user sees the underlying
            ' cause.
            result.Message = "Trial registration could not be completed. Please check your internet connection or contact RalmeVio PM support at 800-555-0100." & vbCrLf & vbCrLf & ex.Message
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Blank or Nothing becomes the literal "Not provided", and any other value is trimmed.
    ''' </summary>
    Private Shared Function GetPayloadOptionalText(value As String) As String
        If value Is Nothing OrElse value.Trim().Length = 0 Then
            Return "Not provided"
        End If

        Return value.Trim()
    End Function

    ''' <summary>
    ''' Returns an empty string when the setting or the config file is missing.
    ''' </summary>
    Friend Shared Function GetEndpointUrl() As String
        Return GetAppSetting(TrialRegistrationEndpointKey)
    End Function

    ''' <summary>
    ''' Hashes the trimmed machine code, or the machine name when the code is blank, with SHA-256.
    ''' "x2" writes two lowercase hex digits per byte, giving 64 characters. The same input always
    ''' gives the same identifier, which LoadState relies on to keep one trial per machine.
    ''' </summary>
    Friend Shared Function GetInstallationMachineIdentifier(machineCode As String) As String
        Dim identifierSource As String = machineCode.Trim()

        If identifierSource.Length = 0 Then
            identifierSource = Environment.MachineName.Trim()
        End If

        Using sha256 As SHA256 = SHA256.Create()
            Dim hashBytes() As Byte = sha256.ComputeHash(Encoding.UTF8.GetBytes(identifierSource))
            Dim builder As New StringBuilder()

            For Each hashByte As Byte In hashBytes
                builder.Append(hashByte.ToString("x2"))
            Next

            Return builder.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Starts the best-scoring uninstall command without waiting for it and returns True once the
    ''' process has started. On False, message holds text for the user.
    ''' </summary>
    Friend Shared Function TryLaunchInstalledUninstaller(ByRef message As String) As Boolean
        message = ""

        Try
            Dim uninstallCommand As String = FindInstalledUninstallCommand()
            If uninstallCommand.Trim().Length = 0 Then
                message = "RalmeVio PM could not locate the installed Windows uninstaller." & vbCrLf & vbCrLf & _
                          "Please contact RalmeVio PM support at 800-555-0100 or visit support.example for assistance."
                Return False
            End If

            Dim executablePath As String = ""
            Dim arguments As String = ""
            SplitCommandLine(uninstallCommand, executablePath, arguments)

            If executablePath.Trim().Length = 0 Then
                message = "RalmeVio PM could not read the installed Windows uninstaller command." & vbCrLf & vbCrLf & _
                          "Please contact RalmeVio PM support at 800-555-0100 or visit support.example for assistance."
                Return False
            End If

            ' A bare name with no backslash, such as a system installer, is not checked here and
            ' is left for the shell to find on the search path.
            If executablePath.Contains("\") AndAlso Not File.Exists(executablePath) Then
                message = "RalmeVio PM found the uninstall registry entry, but the uninstaller file is missing." & vbCrLf & vbCrLf & _
                          "Please contact RalmeVio PM support at 800-555-0100 or visit support.example for assistance."
                Return False
            End If

            Dim processInfo As New ProcessStartInfo(executablePath)
            processInfo.Arguments = arguments
            ' Shell execution lets Windows resolve the program and apply any elevation the
            ' uninstaller asks for.
            processInfo.UseShellExecute = True
            Process.Start(processInfo)
            Return True
        Catch ex As Exception
            message = "RalmeVio PM could not start the installed Windows uninstaller." & vbCrLf & vbCrLf & _
                      "Please contact RalmeVio PM support at 800-555-0100 or visit support.example for assistance." & vbCrLf & vbCrLf & _
                      ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Scans the per-user and machine hives, each in the 64-bit and 32-bit registry views, and
    ''' keeps the highest-scoring match. Because the comparison is strictly greater, a tie keeps the
    ''' entry found first, so current-user 64-bit entries win ties. Errors in one hive or view are
    ''' swallowed and the scan continues. Returns an empty string if nothing matches.
    ''' </summary>
    Private Shared Function FindInstalledUninstallCommand() As String
        Dim bestUninstallCommand As String = ""
        Dim bestScore As Integer = -1
        Dim hives() As RegistryHive = {RegistryHive.CurrentUser, RegistryHive.LocalMachine}

        For Each hive As RegistryHive In hives
            Dim views() As RegistryView = {RegistryView.Registry64, RegistryView.Registry32}
            For Each view As RegistryView In views
                Try
                    Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(hive, view)
                        Using uninstallKey As RegistryKey = baseKey.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall")
                            ' A missing Uninstall key skips to the next view.
                            If uninstallKey Is Nothing Then
                                Continue For
                            End If

                            For Each appKeyName As String In uninstallKey.GetSubKeyNames()
                                Using appKey As RegistryKey = uninstallKey.OpenSubKey(appKeyName)
                                    If appKey Is Nothing Then
                                        Continue For
                                    End If

                                    ' Only entries whose DisplayName passes
                                    ' IsBravaZoUninstallEntry are considered.
                                    If Not IsBravaZoUninstallEntry(GetRegistryString(appKey, "DisplayName")) Then
                                        Continue For
                                    End If

                                    Dim uninstallString As String = GetRegistryString(appKey, "UninstallString")
                                    If uninstallString.Trim().Length = 0 Then
                                        Continue For
                                    End If

                                    Dim score As Integer = ScoreUninstallEntry(appKey, uninstallString)
                                    If score > bestScore Then
                                        bestScore = score
                                        bestUninstallCommand = uninstallString.Trim()
                                    End If
                                End Using
                            Next
                        End Using
                    End Using
                Catch
                End Try
            Next
        Next

        Return bestUninstallCommand
    End Function

    ''' <summary>
    ''' Trimmed, case-insensitive prefix match on the display name; a blank name is rejected.
    ''' </summary>
    Private Shared Function IsBravaZoUninstallEntry(displayName As String) As Boolean
        displayName = displayName.Trim()

        If displayName.Length = 0 Then
            Return False
        End If

        Return displayName.StartsWith("RalmeVio PM", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Starts at 10; adds 30 when the running folder lies under InstallLocation, 20 each when
    ''' DisplayIcon or the uninstall command contains the running folder, and 10 for "\UNINSTALL\"
    ''' in the command. Example: running from C:\APP, with InstallLocation C:\APP and command
    ''' C:\APP\UNINSTALL\SETUP.EXE /X, scores 10 + 30 + 20 + 10 = 70.
    ''' </summary>
    Private Shared Function ScoreUninstallEntry(appKey As RegistryKey, uninstallString As String) As Integer
        Dim score As Integer = 10
        ' Every value is upper-cased with the invariant culture, so the Contains checks below
        ' ignore case.
        Dim currentInstallationPath As String = Application.StartupPath.Trim().ToUpperInvariant()
        Dim installLocation As String = GetRegistryString(appKey, "InstallLocation").Trim().ToUpperInvariant()
        Dim displayIcon As String = GetRegistryString(appKey, "DisplayIcon").Trim().ToUpperInvariant()
        Dim uninstallValue As String = uninstallString.Trim().ToUpperInvariant()

        If currentInstallationPath.Length > 0 Then
            If installLocation.Length > 0 AndAlso currentInstallationPath.StartsWith(installLocation, StringComparison.OrdinalIgnoreCase) Then
                score += 30
            End If

            If displayIcon.Contains(currentInstallationPath) Then
                score += 20
            End If

            If uninstallValue.Contains(currentInstallationPath) Then
                score += 20
            End If
        End If

        If uninstallValue.Contains("\UNINSTALL\") Then
            score += 10
        End If

        Return score
    End Function

    ''' <summary>
    ''' A missing value or a read error gives an empty string, and non-string values are converted
    ''' with ToString.
    ''' </summary>
    Private Shared Function GetRegistryString(key As RegistryKey, valueName As String) As String
        Try
            Dim value As Object = key.GetValue(valueName)
            If value IsNot Nothing Then
                Return value.ToString()
            End If
        Catch
        End Try

        Return ""
    End Function

    Private Shared Sub SplitCommandLine(commandLine As String, ByRef exePath As String, ByRef args As String)
        exePath = ""
        args = ""
        commandLine = commandLine.Trim()
        If commandLine.Length = 0 Then
            Return
        End If

        Dim exeEndIndex As Integer
        If commandLine.StartsWith("""") Then
            Dim closingQuoteIndex As Integer = commandLine.IndexOf("""", 1, StringComparison.Ordinal)
            ' Requires non-empty text between the quotes; empty quotes or an unmatched quote fall
            ' through to the ".exe" search.
            If closingQuoteIndex > 1 Then
                exePath = commandLine.Substring(1, closingQuoteIndex - 1)
                args = commandLine.Substring(closingQuoteIndex + 1).Trim()
                Return
            End If
        End If

        exeEndIndex = commandLine.IndexOf(".exe", StringComparison.OrdinalIgnoreCase)
        If exeEndIndex >= 0 Then
            exePath = commandLine.Substring(0, exeEndIndex + 4).Trim()
            args = commandLine.Substring(exeEndIndex + 4).Trim()
            Return
        End If

        exePath = commandLine
    End Sub

    ''' <summary>
    ''' Reloads from disk so that a machine or version mismatch resets first, then marks the state
    ''' registered. A trial start is stamped if none exists, and the state is saved; returns whether
    ''' the write succeeded.
    ''' </summary>
    Private Shared Function MarkRegistered(installationMachineIdentifier As String, productVersion As String) As Boolean
        Dim state As TrialRegistrationState = LoadState(installationMachineIdentifier, productVersion)
        state.Registered = True
        state.RegisteredAtUtc = Date.UtcNow

        If state.AnonymousTrialStartedAtUtc = Date.MinValue Then
            state.AnonymousTrialStartedAtUtc = Date.UtcNow
        End If

        state.InstallationMachineIdentifier = installationMachineIdentifier.Trim()
        state.ProductVersion = productVersion.Trim()
        Return SaveState(state)
    End Function

    ''' <summary>
    ''' Creates the folder when needed and overwrites the file with indented JSON; any I/O or
    ''' serialization error returns False.
    ''' </summary>
    Private Shared Function SaveState(state As TrialRegistrationState) As Boolean
        Try
            Dim stateFilePath As String = GetStateFilePath()
            Directory.CreateDirectory(Path.GetDirectoryName(stateFilePath))
            File.WriteAllText(stateFilePath, JsonConvert.SerializeObject(state, Newtonsoft.Json.Formatting.Indented), Encoding.UTF8)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The common application data folder is shared by every user on the machine, so all users see
    ''' one trial state. The per-user local folder is used only when that path comes back empty.
    ''' </summary>
    Private Shared Function GetStateFilePath() As String
        Dim stateDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

        If stateDirectory.Trim().Length = 0 Then
            stateDirectory = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        End If

        Return Path.Combine(stateDirectory, "RalmeVio PM", "TrialRegistration", "trial-registration-state.json")
    End Function

    ''' <summary>
    ''' Reads the exe's .config file directly, or app.config in the startup folder, on every call,
    ''' so edits take effect without a restart. Returns the trimmed value of the matching
    ''' appSettings entry, or an empty string on any failure.
    ''' </summary>
    Private Shared Function GetAppSetting(key As String) As String
        Try
            Dim configPath As String = Application.ExecutablePath & ".config"
            If Not File.Exists(configPath) Then
                configPath = Path.Combine(Application.StartupPath, "app.config")
            End If

            If Not File.Exists(configPath) Then
                Return ""
            End If

            Dim xmlDocument As New XmlDocument()
            xmlDocument.Load(configPath)

            Dim node As XmlNode = xmlDocument.SelectSingleNode("/configuration/appSettings/add[@key='" & key & "']")
            If node IsNot Nothing AndAlso node.Attributes("value") IsNot Nothing Then
                Return node.Attributes("value").Value.Trim()
            End If
        Catch
        End Try

        Return ""
    End Function
End Class
