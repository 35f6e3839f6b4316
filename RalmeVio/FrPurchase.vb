' Presents the startup choice between the user's own practice data, a sample practice, and license
' purchase or activation, and reports the choice through DialogResult and two Friend fields. The
' constructor works out trial or license status text and decides whether the sample option is
' offered. The Load handler then lays out every control in code and creates any control field that
' is still Nothing. The vertical positions depend on whether BtRunDemo stayed visible. Choosing
' the sample first checks, and if needed creates and seeds, the sample schema, and the form closes
' with OK only when that succeeds. Activation and registration close with Yes instead.
Imports MySql.Data.MySqlClient

Public Class FrPurchase
    ''' <summary>
    ''' Remembers the last opened address and when it was opened. OpenExternalUrl compares against
    ''' these, ignoring case, so the same link is launched only once within two seconds.
    ''' </summary>
    Private LastExternalUrl As String = ""
    Private LastExternalUrlTime As Date = Date.MinValue
    ''' <summary>
    ''' Filled by InitializePurchase during construction and copied into LbValue by
    ''' ApplyModernLayout, so construction has to finish before Load for the text to appear.
    ''' </summary>
    Private TrialValueText As String = ""
    ''' <summary>
    ''' Assigned an empty string in the trial branch and otherwise kept at its empty initial value.
    ''' LbEvaluationSwitch is shown only when it is non-empty, and that visibility changes the
    ''' vertical spacing below it.
    ''' </summary>
    Private TrialDaysRemainingText As String = ""
    ''' <summary>
    ''' Result fields set just before the form closes with OK. The initial values match the own-data
    ''' choice made by BtSetupYourData.
    ''' </summary>
    Friend SelectedEvaluationDatabaseName As String = "allmeddata"
    Friend SelectedEvaluationPersistSelection As Boolean = True

    ''' <summary>
    ''' Closes only if EnsureSamplePracticeAvailable returns True. On failure that method has
    ''' already shown a message box, and the dialog stays open so the user can pick again. Unlike
    ''' the own-data button, this path sets the persist flag to False.
    ''' </summary>
    Private Sub BtContinue_Click(sender As Object, e As EventArgs) Handles BtRunDemo.Click
        If EnsureSamplePracticeAvailable() Then
            SelectedEvaluationDatabaseName = "allmedsample"
            SelectedEvaluationPersistSelection = False
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub BtSetupYourData_Click(sender As Object, e As EventArgs) Handles BtSetupYourData.Click
        ' The wait cursor is set and the form refreshed so the busy state is painted immediately,
        ' before the dialog closes.
        Me.UseWaitCursor = True
        Cursor.Current = Cursors.WaitCursor
        Me.Refresh()

        SelectedEvaluationDatabaseName = "allmeddata"
        SelectedEvaluationPersistSelection = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtPurchase_Click(sender As Object, e As EventArgs) Handles BtPurchase.Click
        ' The purchase button and the purchase link open the same address. Both go through
        ' OpenExternalUrl, so a quick repeat click launches a single browser window.
        OpenExternalUrl("https://pay.vendor.example/p/login/purchase")
    End Sub

    Private Sub LnkScheduleDemo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkScheduleDemo.LinkClicked
        OpenExternalUrl("https://booking.example/vendor-demo")
    End Sub

    Private Sub LnkPurchase_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkPurchase.LinkClicked
        OpenExternalUrl("https://pay.vendor.example/p/login/purchase")
    End Sub

    Private Sub LnkActivate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkActivate.LinkClicked
        ' Yes, rather than OK, marks the activation path; BtRegister closes with the same result.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub LnkOnlineDemo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkOnlineDemo.LinkClicked
        OpenExternalUrl("https://vendor.example/online-demo/")
    End Sub

    Private Sub BtRegister_Click(sender As Object, e As EventArgs) Handles BtRegister.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    ''' <summary>
    ''' Throttles repeat launches of one address: a click at 0 s opens it, the same address at 1.5 s
    ''' exits quietly, and at 2.5 s it opens again. A different address always opens and becomes the
    ''' remembered one. The timestamp is stored before Process.Start, so a failed launch also blocks
    ''' a retry for two seconds, and any launch error is shown in a message box instead of
    ''' propagating.
    ''' </summary>
    Private Sub OpenExternalUrl(url As String)
        Try
            If String.Compare(LastExternalUrl, url, True) = 0 Then
                If Date.Now.Subtract(LastExternalUrlTime).TotalSeconds < 2 Then Exit Sub
            End If

            LastExternalUrl = url
            LastExternalUrlTime = Date.Now

            ' The URL opens in the web browser.
            Process.Start("IExplore.exe", url)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Main.C_MED)
        End Try
    End Sub

    ''' <summary>
    ''' Passes False, so the expired state comes only from Main.LC.
    ''' </summary>
    Public Sub New()
        InitializePurchase(False)
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first because every label set below is created there.
    ''' Evaluation licenses report both the anonymous window (LbValue) and the full trial (Lb2),
    ''' while other licenses report days until expiry. An expired result in either branch hides
    ''' BtRunDemo, and ApplyModernLayout later uses that to decide whether the choice panels are
    ''' laid out.
    ''' </summary>
    Private Sub InitializePurchase(debugForceEvaluationExpired As Boolean)
        InitializeComponent()

        Lb1.Text = "Welcome to RalmeVio PM"
        Dim canUseSample As Boolean = True
        If Main.LC.IsEvaluationLicense() Then
            If Main.LC.IsEvaluationExpired() OrElse debugForceEvaluationExpired Then
                Lb2.Text = "License has expired."
                Lb2.ForeColor = Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(44, Byte), Integer))
                canUseSample = False
            ElseIf Main.LC.RemainingUsageDays >= 0 Then
                ' RemainingUsageDays is shown one higher than its value, so 0 reads "1 day" and 4
                ' reads "5 days". A negative value on an unexpired evaluation skips this block,
                ' leaving Lb2 as designed and TrialValueText empty.
                Dim remainingDays As Integer = Main.LC.RemainingUsageDays + 1
                Dim dayText As String = If(remainingDays = 1, "day", "days")
                Dim registrationState As TrialRegistrationStage = GetCurrentTrialRegistrationStage()
                ' A Nothing stage means the lookup threw, and the fixed seven-day text below is
                ' used instead.
                If registrationState IsNot Nothing AndAlso registrationState.RequiresRegistration Then
                    TrialValueText = "Anonymous access has ended — register to continue"
                ElseIf registrationState IsNot Nothing Then
                    ' Anonymous days are 8 minus TrialDay, floored at zero. For example, TrialDay
                    ' 3 gives "5 days remaining", TrialDay 7 gives "1 day", and TrialDay 9 gives
                    ' "0 days".
                    Dim anonymousDaysRemaining As Integer = Math.Max(0, 8 - registrationState.TrialDay)
                    Dim anonymousDayText As String = If(anonymousDaysRemaining = 1, "day", "days")
                    TrialValueText = "Anonymous access: " & anonymousDaysRemaining.ToString() & " " & anonymousDayText & " remaining"
                Else
                    TrialValueText = "Anonymous access: 7 days remaining"
                End If
                TrialDaysRemainingText = ""
                Lb2.Text = "Full trial: " & remainingDays.ToString() & " " & dayText & " remaining"
                ' Three or fewer remaining days switch the status text to the red tone; more days
                ' use the neutral grey-blue.
                Lb2.ForeColor = If(remainingDays <= 3, Color.FromArgb(192, 68, 60), Color.FromArgb(88, 103, 124))
            End If
        Else
            ' Counts day boundaries from today to the expiry date. Expiry tomorrow gives 1
            ' ("License expires in 1 day."), expiry today gives 0 ("expires today"), and expiry
            ' yesterday gives -1, which is treated as expired and removes the sample option.
            Dim licenseDaysRemaining As Integer = CInt(DateDiff(DateInterval.Day, DateAndTime.Today, Main.LC.DateExpires))
            If licenseDaysRemaining < 0 Then
                Lb2.Text = "License has expired."
                Lb2.ForeColor = Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(44, Byte), Integer))
                canUseSample = False
            Else
                Dim dayText As String = If(licenseDaysRemaining = 1, "day", "days")
                Lb2.Text = If(licenseDaysRemaining = 0, "Your license expires today.", "License expires in " & licenseDaysRemaining.ToString() & " " & dayText & ".")
                Lb2.ForeColor = If(licenseDaysRemaining <= 3, Color.FromArgb(192, 68, 60), Color.FromArgb(88, 103, 124))
            End If
        End If
        ' Read by ApplyModernLayout, which positions the choice panels only while this stays True.
        BtRunDemo.Visible = canUseSample
    End Sub

    ''' <summary>
    ''' Uses Main.LicenseMachineCode, falling back to the code from Main.LC when it is blank. That
    ''' value is turned into an installation identifier, and the saved state is loaded for
    ''' Main.pcFullVersion. The effective stage is then computed from remaining days,
    ''' Main.DemoModeDays, the expired flag and that state. Any exception, including Trim on a
    ''' Nothing machine code, returns Nothing, and InitializePurchase treats that as the default
    ''' seven-day case.
    ''' </summary>
    Private Function GetCurrentTrialRegistrationStage() As TrialRegistrationStage
        Try
            Dim machineCode As String = Main.LicenseMachineCode
            If machineCode.Trim.Length = 0 AndAlso Main.LC IsNot Nothing Then
                machineCode = Main.LC.GetLocalMachineCodeAsString()
            End If
            Dim state As TrialRegistrationState = TrialRegistrationManager.LoadState(
                TrialRegistrationManager.GetInstallationMachineIdentifier(machineCode),
                Main.pcFullVersion
            )
            Return TrialRegistrationManager.GetEffectiveTrialStage(
                CInt(Main.LC.RemainingUsageDays),
                Main.DemoModeDays,
                Main.LC.IsEvaluationExpired(),
                state
            )
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Layout runs at Load, after the constructor has filled TrialValueText and set BtRunDemo's
    ''' visibility, both of which it reads.
    ''' </summary>
    Private Sub FrPurchase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ApplyModernLayout()
    End Sub

    ''' <summary>
    ''' Layout is suspended while every control is repositioned, and EnsureDynamicControls runs
    ''' before any of those fields is touched, so none of them is Nothing below. The feature tiles
    ''' are created and then hidden along with the other unused controls. Everything below the card
    ''' is stacked with the running actionY offset, and the form's client height is derived from the
    ''' final value.
    ''' </summary>
    Private Sub ApplyModernLayout()
        Me.SuspendLayout()
        GroupBox1.SuspendLayout()

        BackColor = Color.White
        Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Text = "RalmeVio PM"
        AutoScaleMode = AutoScaleMode.Dpi
        MinimumSize = New Size(640, 520)

        EnsureDynamicControls()
        EnsureFeatureTiles()

        GroupBox1.Text = ""
        GroupBox1.Location = New Point(0, 0)
        GroupBox1.Size = New Size(760, 224)
        GroupBox1.BackColor = Color.White
        GroupBox1.ForeColor = Color.FromArgb(220, 220, 220)
        ' Removing before adding keeps a single Paint handler even if this method runs more than
        ' once, so the card background is not painted twice per repaint.
        RemoveHandler GroupBox1.Paint, AddressOf PaintEvaluationCard
        AddHandler GroupBox1.Paint, AddressOf PaintEvaluationCard

        Dim evaluationLogoPath As String = ResolveEvaluationLogoPath()
        If evaluationLogoPath <> "" Then
            ' The file image is copied into a new Bitmap and disposed, which releases the file
            ' that Image.FromFile would otherwise keep open.
            Using logoImage As Image = Image.FromFile(evaluationLogoPath)
                PictureBox1.Image = New Bitmap(logoImage)
            End Using
        Else
            PictureBox1.Image = My.Resources.RalmeVio_PM_Logo_white
        End If
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.BackColor = Color.Transparent
        PictureBox1.Location = New Point(230, 8)
        PictureBox1.Size = New Size(300, 70)
        ' Moving the logo into GroupBox1 makes its coordinates relative to the card. It is
        ' reparented only when it is not already a child of the card.
        If PictureBox1.Parent IsNot GroupBox1 Then
            If PictureBox1.Parent IsNot Nothing Then
                PictureBox1.Parent.Controls.Remove(PictureBox1)
            End If
            GroupBox1.Controls.Add(PictureBox1)
        End If

        Lb1.Location = New Point(36, 94)
        Lb1.Size = New Size(688, 29)
        Lb1.Font = New Font("Segoe UI", 14.5!, FontStyle.Bold)
        Lb1.ForeColor = Color.FromArgb(0, 62, 120)
        Lb1.BackColor = Color.White
        Lb1.TextAlign = ContentAlignment.MiddleCenter

        LbValue.Location = New Point(36, 124)
        LbValue.Size = New Size(688, 24)
        LbValue.Font = New Font("Segoe UI", 11.5!, FontStyle.Bold)
        LbValue.ForeColor = Color.FromArgb(0, 62, 120)
        LbValue.BackColor = Color.White
        LbValue.Text = TrialValueText
        LbValue.TextAlign = ContentAlignment.MiddleCenter

        Lb2.Location = New Point(36, 150)
        Lb2.Size = New Size(688, 23)
        Lb2.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)
        Lb2.BackColor = Color.White
        Lb2.TextAlign = ContentAlignment.MiddleCenter

        LnkWebsite.Visible = False
        LnkOnlineDemo.Visible = False
        BtQuickTour.Visible = False
        BtPurchase.Visible = False
        BtRegister.Visible = False
        If PnlSampleChoice IsNot Nothing Then PnlSampleChoice.Visible = False
        If PnlPracticeChoice IsNot Nothing Then PnlPracticeChoice.Visible = False
        For i As Integer = 0 To FeatureTiles.Count - 1
            FeatureTiles(i).Visible = False
        Next

        LbGuidance.Location = New Point(36, 176)
        LbGuidance.Size = New Size(688, 20)
        LbGuidance.Font = New Font("Segoe UI", 8.75!, FontStyle.Regular)
        LbGuidance.ForeColor = Color.FromArgb(88, 103, 124)
        LbGuidance.BackColor = Color.White
        LbGuidance.Text = "Questions or want to see something?"
        LbGuidance.TextAlign = ContentAlignment.MiddleCenter
        LbGuidance.Visible = True

        ' The booking link is moved into the card so its coordinates (285, 198) fall just under
        ' the guidance line at 176.
        If LnkScheduleDemo.Parent IsNot GroupBox1 Then
            If LnkScheduleDemo.Parent IsNot Nothing Then
                LnkScheduleDemo.Parent.Controls.Remove(LnkScheduleDemo)
            End If
            GroupBox1.Controls.Add(LnkScheduleDemo)
        End If
        ConfigureActionLink(LnkScheduleDemo, "Book a time with us →", 285, 198, 190, 2, New Font("Segoe UI", 9.25!, FontStyle.Bold), Color.FromArgb(20, 102, 178))

        ' Depends on GroupBox1 having been placed at 0 and sized 224 above, which gives 240. With
        ' the sample option shown, the choice panels start at 274, the links at 570, Lb3 at 600
        ' and the client height is 636. Without it, the links sit at 274, Lb3 at 304 and the
        ' client height is 340.
        Dim actionY As Integer = GroupBox1.Bottom + 16
        LbReady.Location = New Point(36, actionY)
        LbReady.Size = New Size(688, 22)
        LbReady.Font = New Font("Segoe UI", 9.25!, FontStyle.Regular)
        LbReady.ForeColor = Color.FromArgb(0, 62, 120)
        LbReady.BackColor = Color.White
        LbReady.Text = "Claims • Scheduling • Payment Posting • Follow-Up • Reports"
        LbReady.TextAlign = ContentAlignment.MiddleCenter

        LbEvaluationSwitch.Location = New Point(36, actionY + 24)
        LbEvaluationSwitch.Size = New Size(688, 18)
        LbEvaluationSwitch.Font = New Font("Segoe UI", 9.25!, FontStyle.Bold)
        LbEvaluationSwitch.ForeColor = Color.FromArgb(124, 138, 156)
        LbEvaluationSwitch.BackColor = Color.White
        LbEvaluationSwitch.Text = TrialDaysRemainingText
        LbEvaluationSwitch.TextAlign = ContentAlignment.MiddleCenter
        LbEvaluationSwitch.Visible = TrialDaysRemainingText <> ""

        ' The extra 20 pixels make room for LbEvaluationSwitch when it is shown.
        actionY = actionY + If(LbEvaluationSwitch.Visible, 54, 34)
        ' The 296-pixel advance covers both panels: 148 for the primary, an 18 gap, 116 for the
        ' secondary, and 14 pixels of margin.
        If BtRunDemo.Visible Then
            ConfigureChoicePanels(70, actionY, 620, 148, 620, 116)
            actionY = actionY + 296
        End If

        ConfigureActionLinks(actionY)

        actionY = actionY + 30
        Lb3.AutoSize = False
        Lb3.Location = New Point(36, actionY)
        Lb3.Size = New Size(688, 20)
        Lb3.Font = New Font("Segoe UI", 8.75!, FontStyle.Regular)
        Lb3.ForeColor = Color.FromArgb(93, 108, 128)
        Lb3.BackColor = Color.White
        Lb3.Text = "Need help? 800-555-0100  •  vendor.example"
        Lb3.TextAlign = ContentAlignment.MiddleCenter

        actionY = actionY + 26
        Me.ClientSize = New Size(760, actionY + 10)
        ' Enter triggers the own-data button only when it is visible. With no CancelButton, Escape
        ' does not close the dialog. NotifyDefault gives only that button the default-button
        ' border.
        Me.AcceptButton = If(BtSetupYourData.Visible, BtSetupYourData, Nothing)
        Me.CancelButton = Nothing
        BtRunDemo.NotifyDefault(False)
        BtSetupYourData.NotifyDefault(BtSetupYourData.Visible)
        BtPurchase.NotifyDefault(False)
        BtRegister.NotifyDefault(False)

        GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The primary panel uses the given x, while the secondary is centred on the 760-pixel width:
    ''' (760 - 620) \ 2 = 70. The secondary starts 18 pixels below the primary. Both buttons are
    ''' moved into their panels so their child coordinates apply.
    ''' </summary>
    Private Sub ConfigureChoicePanels(x As Integer, y As Integer, primaryW As Integer, primaryH As Integer, secondaryW As Integer, secondaryH As Integer)
        Dim secondaryX As Integer = (760 - secondaryW) \ 2
        Dim secondaryY As Integer = y + primaryH + 18

        ConfigureChoicePanel(PnlPracticeChoice, x, y, primaryW, primaryH, True)
        ConfigureChoicePanel(PnlSampleChoice, secondaryX, secondaryY, secondaryW, secondaryH, False)

        If BtSetupYourData.Parent IsNot PnlPracticeChoice Then
            If BtSetupYourData.Parent IsNot Nothing Then BtSetupYourData.Parent.Controls.Remove(BtSetupYourData)
            PnlPracticeChoice.Controls.Add(BtSetupYourData)
        End If
        LbPracticeChoiceStatus.Location = New Point(34, 22)
        ' Label widths follow the panel width: 620 - 56 = 564 here, and 620 - 68 = 552 for the
        ' body below.
        LbPracticeChoiceStatus.Size = New Size(primaryW - 56, 28)
        LbPracticeChoiceStatus.Font = New Font("Segoe UI", 13.25!, FontStyle.Bold)
        LbPracticeChoiceStatus.ForeColor = Color.FromArgb(0, 62, 120)
        LbPracticeChoiceStatus.BackColor = Color.Transparent
        LbPracticeChoiceStatus.Text = "Start with your own practice data"
        LbPracticeChoiceStatus.TextAlign = ContentAlignment.MiddleLeft

        LbPracticeChoiceBody.Location = New Point(34, 58)
        LbPracticeChoiceBody.Size = New Size(primaryW - 68, 34)
        LbPracticeChoiceBody.Font = New Font("Segoe UI", 9.25!, FontStyle.Regular)
        LbPracticeChoiceBody.ForeColor = Color.FromArgb(56, 80, 108)
        LbPracticeChoiceBody.BackColor = Color.Transparent
        LbPracticeChoiceBody.Text = "Set up your practice and start working with your own data."
        LbPracticeChoiceBody.TextAlign = ContentAlignment.TopLeft

        BtSetupYourData.Location = New Point(34, 96)
        BtSetupYourData.Size = New Size(175, 38)
        BtSetupYourData.Font = New Font("Segoe UI", 10.5!, FontStyle.Bold)
        BtSetupYourData.Text = "Set Up My Practice"
        BtSetupYourData.TextAlign = ContentAlignment.MiddleCenter
        BtSetupYourData.BackColor = Color.FromArgb(42, 161, 220)
        BtSetupYourData.ForeColor = Color.White
        BtSetupYourData.FlatStyle = FlatStyle.Flat
        BtSetupYourData.FlatAppearance.BorderColor = Color.FromArgb(42, 161, 220)
        BtSetupYourData.TabIndex = 0
        BtSetupYourData.Visible = True

        If BtRunDemo.Parent IsNot PnlSampleChoice Then
            If BtRunDemo.Parent IsNot Nothing Then BtRunDemo.Parent.Controls.Remove(BtRunDemo)
            PnlSampleChoice.Controls.Add(BtRunDemo)
        End If

        LbSampleChoiceStatus.Location = New Point(28, 18)
        ' The narrower status width (620 - 235 = 385) keeps the heading short of the panel's right
        ' side.
        LbSampleChoiceStatus.Size = New Size(secondaryW - 235, 22)
        LbSampleChoiceStatus.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)
        LbSampleChoiceStatus.ForeColor = Color.FromArgb(0, 62, 120)
        LbSampleChoiceStatus.BackColor = Color.Transparent
        LbSampleChoiceStatus.Text = "Just looking around?"
        LbSampleChoiceStatus.TextAlign = ContentAlignment.MiddleLeft

        LbSampleChoiceBody.Location = New Point(28, 44)
        LbSampleChoiceBody.Size = New Size(secondaryW - 56, 40)
        LbSampleChoiceBody.Font = New Font("Segoe UI", 8.75!, FontStyle.Regular)
        LbSampleChoiceBody.ForeColor = Color.FromArgb(56, 80, 108)
        LbSampleChoiceBody.BackColor = Color.Transparent
        LbSampleChoiceBody.Text = "Explore with sample data and see how claims, scheduling, and reports work."
        LbSampleChoiceBody.TextAlign = ContentAlignment.TopLeft

        BtRunDemo.Location = New Point(28, 72)
        BtRunDemo.Size = New Size(180, 34)
        BtRunDemo.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        BtRunDemo.Text = "Explore Sample Practice"
        BtRunDemo.TextAlign = ContentAlignment.MiddleCenter
        BtRunDemo.BackColor = Color.White
        BtRunDemo.ForeColor = Color.FromArgb(0, 62, 120)
        BtRunDemo.NotifyDefault(False)
        BtRunDemo.TabIndex = 1
    End Sub

    ''' <summary>
    ''' Both panels are made visible. The recommended one gets a slightly bluer fill to mark it as
    ''' the main choice.
    ''' </summary>
    Private Sub ConfigureChoicePanel(panel As Panel, x As Integer, y As Integer, width As Integer, height As Integer, recommended As Boolean)
        panel.Location = New Point(x, y)
        panel.Size = New Size(width, height)
        panel.BackColor = If(recommended, Color.FromArgb(246, 252, 255), Color.FromArgb(251, 253, 255))
        panel.Visible = True
    End Sub

    ''' <summary>
    ''' Reads setup readiness for the own-data database and returns Nothing if the service throws.
    ''' </summary>
    Private Function LoadPracticeReadiness() As OnboardingReadinessStatus
        Try
            Return OnboardingReadinessService.LoadForDatabase("allmeddata")
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Falls back to "Continue Setup" when the service throws.
    ''' </summary>
    Private Function GetPracticeReadinessStatusText(readiness As OnboardingReadinessStatus) As String
        Try
            Return OnboardingReadinessService.GetStatusText(readiness)
        Catch
            Return "Continue Setup"
        End Try
    End Function

    ''' <summary>
    ''' Maps readiness to a label: Nothing or a value strictly between 0 and 100 (for example 45)
    ''' gives "Continue With Your Data", 0 or less gives "Set Up Your Data", and 100 or more gives
    ''' "Open Your Data".
    ''' </summary>
    Private Function GetPracticeChoiceButtonText(readiness As OnboardingReadinessStatus) As String
        If readiness Is Nothing Then
            Return "Continue With Your Data"
        ElseIf readiness.Percent <= 0 Then
            Return "Set Up Your Data"
        ElseIf readiness.Percent >= 100 Then
            Return "Open Your Data"
        Else
            Return "Continue With Your Data"
        End If
    End Function

    ''' <summary>
    ''' The sample counts as usable only when its identity table has exactly one row with ID 1, a
    ''' type of SAMPLE in any letter case, and a non-blank GUID. A missing Main.DM, a connection
    ''' error or a missing table all end as False through the early return or the Catch.
    ''' </summary>
    Private Function IsSamplePracticeAvailable() As Boolean
        Try
            If Main.DM Is Nothing Then Return False
            Using con As MySqlConnection = Main.DM.GetNewConnection("allmedsample")
                Using com As New MySqlCommand(
                    "SELECT COUNT(*) " &
                    "FROM DATABASEIDENTITY " &
                    "WHERE ID=1 " &
                    "AND UPPER(DATABASETYPE)='SAMPLE' " &
                    "AND TRIM(IFNULL(DATABASEGUID,''))<>''", con)
                    Return Convert.ToInt32(com.ExecuteScalar()) = 1
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' If the sample is already usable, the demo patients are topped up and availability is checked
    ''' again. Otherwise an existing schema is prepared, or a new empty one is created, and then it
    ''' is seeded. Each failing step shows its own message and returns False. Only the slow path
    ''' disables the form, and the Finally re-enables it even after a Return inside the Try.
    ''' </summary>
    Private Function EnsureSamplePracticeAvailable() As Boolean
        If IsSamplePracticeAvailable() Then
            Dim seedResult As SamplePracticeSeeder.FoundationSeedResult = SamplePracticeSeeder.EnsureDemoPatients()
            If Not seedResult.Success Then
                MsgBox("Sample Data could not be checked." & vbCrLf & vbCrLf & seedResult.Message, MsgBoxStyle.Exclamation, Main.C_MED)
                Return False
            End If

            Return IsSamplePracticeAvailable()
        End If

        Me.UseWaitCursor = True
        Cursor.Current = Cursors.WaitCursor
        Me.Enabled = False
        Me.Refresh()
        Try
            Dim createdEmptySamplePractice As Boolean = False
            If SamplePracticeManager.SchemaExists("allmedsample") Then
                Dim prepareResult As SamplePracticeManager.PrepareResult = SamplePracticeManager.PrepareExistingEmptySamplePractice()
                If Not prepareResult.Success Then
                    MsgBox("Sample Data could not be prepared." & vbCrLf & vbCrLf & prepareResult.Message, MsgBoxStyle.Exclamation, Main.C_MED)
                    Return False
                End If
                createdEmptySamplePractice = True
            Else
                Dim createResult As SamplePracticeManager.CreationResult = SamplePracticeManager.CreateEmptySamplePractice()
                If Not createResult.Success Then
                    MsgBox("Sample Data could not be created." & vbCrLf & vbCrLf & createResult.Message, MsgBoxStyle.Exclamation, Main.C_MED)
                    Return False
                End If
                createdEmptySamplePractice = True
            End If

            ' Both successful branches above set the flag, so the foundation seed always follows a
            ' successful prepare or create.
            If createdEmptySamplePractice Then
                Dim seedResult As SamplePracticeSeeder.FoundationSeedResult = SamplePracticeSeeder.SeedFoundation()
                If Not seedResult.Success Then
                    MsgBox("Sample Data could not be populated." & vbCrLf & vbCrLf & seedResult.Message, MsgBoxStyle.Exclamation, Main.C_MED)
                    Return False
                End If
            End If

            ' The result comes from the identity check after seeding, so True means the identity
            ' row is now valid, not merely that each step reported success.
            Return IsSamplePracticeAvailable()
        Catch ex As Exception
            MsgBox("Sample Data could not be opened." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, Main.C_MED)
            Return False
        Finally
            Me.Enabled = True
            Me.UseWaitCursor = False
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Creates each listed control that is still Nothing and attaches it to its intended parent.
    ''' The panels are created before the labels and button that are added to them. PaintChoicePanel
    ''' is attached only to panels created here, so the drawn border appears only on those.
    ''' </summary>
    Private Sub EnsureDynamicControls()
        If LnkScheduleDemo Is Nothing Then
            LnkScheduleDemo = New LinkLabel()
            Me.Controls.Add(LnkScheduleDemo)
        End If

        If LnkPurchase Is Nothing Then
            LnkPurchase = New LinkLabel()
            Me.Controls.Add(LnkPurchase)
        End If

        If LnkActivate Is Nothing Then
            LnkActivate = New LinkLabel()
            Me.Controls.Add(LnkActivate)
        End If

        If LbActionSeparator1 Is Nothing Then
            LbActionSeparator1 = New Label()
            Me.Controls.Add(LbActionSeparator1)
        End If

        If LbActionSeparator2 Is Nothing Then
            LbActionSeparator2 = New Label()
            Me.Controls.Add(LbActionSeparator2)
        End If

        If LnkOnlineDemo Is Nothing Then
            LnkOnlineDemo = New LinkLabel()
            Me.Controls.Add(LnkOnlineDemo)
        End If

        If LbGuidance Is Nothing Then
            LbGuidance = New Label()
            GroupBox1.Controls.Add(LbGuidance)
        End If

        If LbValue Is Nothing Then
            LbValue = New Label()
            GroupBox1.Controls.Add(LbValue)
        End If

        If LbReady Is Nothing Then
            LbReady = New Label()
            Me.Controls.Add(LbReady)
        End If

        If LbEvaluationSwitch Is Nothing Then
            LbEvaluationSwitch = New Label()
            Me.Controls.Add(LbEvaluationSwitch)
        End If

        If BtQuickTour Is Nothing Then
            BtQuickTour = New Button()
            Me.Controls.Add(BtQuickTour)
        End If

        If PnlSampleChoice Is Nothing Then
            PnlSampleChoice = New Panel()
            AddHandler PnlSampleChoice.Paint, AddressOf PaintChoicePanel
            Me.Controls.Add(PnlSampleChoice)
        End If

        If PnlPracticeChoice Is Nothing Then
            PnlPracticeChoice = New Panel()
            AddHandler PnlPracticeChoice.Paint, AddressOf PaintChoicePanel
            Me.Controls.Add(PnlPracticeChoice)
        End If

        If LbSampleChoiceBody Is Nothing Then
            LbSampleChoiceBody = New Label()
            PnlSampleChoice.Controls.Add(LbSampleChoiceBody)
        End If

        If LbSampleChoiceStatus Is Nothing Then
            LbSampleChoiceStatus = New Label()
            PnlSampleChoice.Controls.Add(LbSampleChoiceStatus)
        End If

        If BtSetupYourData Is Nothing Then
            BtSetupYourData = New Button()
            PnlPracticeChoice.Controls.Add(BtSetupYourData)
        End If

        If LbPracticeChoiceBody Is Nothing Then
            LbPracticeChoiceBody = New Label()
            PnlPracticeChoice.Controls.Add(LbPracticeChoiceBody)
        End If

        If LbPracticeChoiceStatus Is Nothing Then
            LbPracticeChoiceStatus = New Label()
            PnlPracticeChoice.Controls.Add(LbPracticeChoiceStatus)
        End If

    End Sub

    ''' <summary>
    ''' Searches the Resources folder for the logo file, starting at the startup folder and moving
    ''' up one parent at a time until the root. For example, from C:\app\bin\Debug it checks
    ''' C:\app\bin\Debug\Resources, then C:\app\bin\Resources, C:\app\Resources and C:\Resources. An
    ''' empty result makes the caller use the embedded logo.
    ''' </summary>
    Private Function ResolveEvaluationLogoPath() As String
        Dim folder As String = Application.StartupPath
        While folder <> ""
            Dim path As String = IO.Path.Combine(folder, "Resources", "bravazo-white-logo.png")
            If IO.File.Exists(path) Then
                Return path
            End If

            Dim parent As IO.DirectoryInfo = IO.Directory.GetParent(folder)
            If parent Is Nothing Then Exit While
            folder = parent.FullName
        End While

        Return ""
    End Function

    ''' <summary>
    ''' Tiles are built only from the current count up to six, so a second call adds none. Each
    ''' tile's Tag holds its index, which PaintFeatureTile uses to pick the icon. The doubled
    ''' ampersand shows a single "&amp;" in a Label that uses mnemonics.
    ''' </summary>
    Private Sub EnsureFeatureTiles()
        If FeatureTiles Is Nothing Then
            FeatureTiles = New List(Of Panel)()
            FeatureTileLabels = New List(Of Label)()
        End If

        Dim titles As String() = {
            "CMS-1500 && UB-" & vbCrLf & "04 Claims",
            "Patient Scheduling",
            "Fast Payment Posting",
            "Claim Follow-Up Center",
            "Practice Reports",
            "Patient && Insurance" & vbCrLf & "Management"
        }

        For i As Integer = FeatureTiles.Count To titles.Length - 1
            Dim tile As New Panel()
            tile.Tag = i
            tile.BackColor = Color.FromArgb(248, 251, 253)
            AddHandler tile.Paint, AddressOf PaintFeatureTile
            Me.Controls.Add(tile)

            Dim label As New Label()
            label.Text = titles(i)
            tile.Controls.Add(label)

            FeatureTiles.Add(tile)
            FeatureTileLabels.Add(label)
        Next
    End Sub

    ''' <summary>
    ''' The group is centred in a 360-pixel span: (760 - 360) \ 2 = 200. That places Purchase at 200
    ''' to 360, the separator at 373, and Activate at 400 to 560. Only LbActionSeparator2 is used,
    ''' and the other separator is hidden.
    ''' </summary>
    Private Sub ConfigureActionLinks(y As Integer)
        Dim linkColor As Color = Color.FromArgb(20, 102, 178)
        Dim separatorColor As Color = Color.FromArgb(112, 128, 148)
        Dim actionFont As New Font("Segoe UI", 9.0!, FontStyle.Regular)

        Dim totalWidth As Integer = 360
        Dim startX As Integer = (760 - totalWidth) \ 2
        ConfigureActionLink(LnkPurchase, "Purchase License", startX, y, 160, 3, actionFont, linkColor)

        ConfigureSeparator(LbActionSeparator2, startX + 173, y, separatorColor)

        ConfigureActionLink(LnkActivate, "Activate License", startX + 200, y, 160, 4, actionFont, linkColor)

        LbActionSeparator1.Visible = False
    End Sub

    ''' <summary>
    ''' Every action link is 22 pixels tall. Setting the visited colour to the normal colour keeps a
    ''' link from changing colour after it has been clicked.
    ''' </summary>
    Private Sub ConfigureActionLink(link As LinkLabel, text As String, x As Integer, y As Integer, width As Integer, tabIndex As Integer, actionFont As Font, linkColor As Color)
        link.Location = New Point(x, y)
        link.Size = New Size(width, 22)
        link.Font = actionFont
        link.LinkBehavior = LinkBehavior.HoverUnderline
        link.LinkColor = linkColor
        link.ActiveLinkColor = Color.FromArgb(45, 91, 155)
        link.VisitedLinkColor = linkColor
        link.BackColor = Color.Transparent
        link.Text = text
        link.TextAlign = ContentAlignment.MiddleCenter
        link.TabIndex = tabIndex
        link.Visible = True
    End Sub

    Private Sub ConfigureSeparator(label As Label, x As Integer, y As Integer, foreColor As Color)
        label.Location = New Point(x, y)
        label.Size = New Size(14, 22)
        label.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        label.ForeColor = foreColor
        label.BackColor = Color.Transparent
        label.Text = "•"
        label.TextAlign = ContentAlignment.MiddleCenter
        label.Visible = True
    End Sub

    ''' <summary>
    ''' DrawRectangle covers width + 1 pixels, so Width - 1 and Height - 1 keep the one-pixel border
    ''' inside the panel.
    ''' </summary>
    Private Sub PaintChoicePanel(sender As Object, e As PaintEventArgs)
        Dim panel As Panel = DirectCast(sender, Panel)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using pen As New Pen(Color.FromArgb(198, 219, 235))
            e.Graphics.DrawRectangle(pen, 0, 0, panel.Width - 1, panel.Height - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Every tile gets a border and a 28-pixel circle at (14, 17), centred at (28, 31), and a white
    ''' glyph inside that circle is chosen by the Tag index. Indexes 0 to 4 have their own glyphs,
    ''' and any other value, including 5, uses the Case Else drawing.
    ''' </summary>
    Private Sub PaintFeatureTile(sender As Object, e As PaintEventArgs)
        Dim tile As Panel = DirectCast(sender, Panel)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Using pen As New Pen(Color.FromArgb(213, 226, 237))
            e.Graphics.DrawRectangle(pen, 0, 0, tile.Width - 1, tile.Height - 1)
        End Using

        Using iconBrush As New SolidBrush(Color.FromArgb(42, 161, 220))
            e.Graphics.FillEllipse(iconBrush, 14, 17, 28, 28)
        End Using

        Using iconPen As New Pen(Color.White, 2.0!)
            Select Case CInt(tile.Tag)
                Case 0
                    e.Graphics.DrawRectangle(iconPen, 20, 22, 16, 15)
                    e.Graphics.DrawLine(iconPen, 23, 27, 33, 27)
                    e.Graphics.DrawLine(iconPen, 23, 32, 33, 32)
                Case 1
                    e.Graphics.DrawRectangle(iconPen, 20, 24, 16, 13)
                    e.Graphics.DrawLine(iconPen, 20, 28, 36, 28)
                    e.Graphics.DrawLine(iconPen, 25, 20, 25, 25)
                    e.Graphics.DrawLine(iconPen, 32, 20, 32, 25)
                Case 2
                    e.Graphics.DrawLine(iconPen, 20, 25, 35, 25)
                    e.Graphics.DrawLine(iconPen, 20, 31, 35, 31)
                    e.Graphics.DrawLine(iconPen, 20, 37, 29, 37)
                Case 3
                    e.Graphics.DrawEllipse(iconPen, 20, 23, 13, 13)
                    e.Graphics.DrawLine(iconPen, 31, 34, 37, 40)
                Case 4
                    e.Graphics.DrawLine(iconPen, 21, 37, 21, 29)
                    e.Graphics.DrawLine(iconPen, 28, 37, 28, 24)
                    e.Graphics.DrawLine(iconPen, 35, 37, 35, 21)
                Case Else
                    e.Graphics.DrawEllipse(iconPen, 20, 21, 8, 8)
                    e.Graphics.DrawArc(iconPen, 18, 29, 12, 12, 200, 140)
                    e.Graphics.DrawRectangle(iconPen, 31, 24, 6, 11)
            End Select
        End Using
    End Sub

    ''' <summary>
    ''' The 86-pixel coloured band sits behind the logo, which ends at y 78, and stops above Lb1 at
    ''' y 94. The rest of the card is filled white.
    ''' </summary>
    Private Sub PaintEvaluationCard(sender As Object, e As PaintEventArgs)
        Using headerBrush As New SolidBrush(Color.FromArgb(42, 161, 220))
            e.Graphics.FillRectangle(headerBrush, 0, 0, GroupBox1.Width, 86)
        End Using
        Using bodyBrush As New SolidBrush(Color.White)
            e.Graphics.FillRectangle(bodyBrush, 0, 86, GroupBox1.Width, GroupBox1.Height - 86)
        End Using
    End Sub

    ''' <summary>
    ''' Goes through the same two-second throttle as the other external links.
    ''' </summary>
    Private Sub LnkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkWebsite.LinkClicked
        OpenExternalUrl("https://www.vendor.example/")
    End Sub

    ''' <summary>
    ''' Attached to DoubleClick. It shows the serial dialog modally and then sets Main.IsNeedReRun
    ''' to True whatever the dialog's result.
    ''' </summary>
    Private Sub Lb3_Click(sender As Object, e As EventArgs) Handles Lb3.DoubleClick
        Dim FrGetSerial As New FrLicGetSerial
        FrGetSerial.ShowDialog()
        Main.IsNeedReRun = True
    End Sub


End Class
