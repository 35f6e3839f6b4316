' Builds three code-laid-out dialogs for the trial and license flow, and callers read each one's
' DialogResult. FrTrialRegistration checks contact fields and passes them, with the stage,
' installation identifier and version, to TrialRegistrationManager.SubmitRegistration.
' FrTrialRegistrationRequiredGate offers two exits: it opens that form in required mode and ends
' with OK once registration succeeds, or ends with Abort after an uninstall request or a user
' close. FrLicenseRenewal reports OK to continue or Yes to enter a license, and its renew button
' leaves it open. Each constructor stores its arguments before calling its layout method, because
' the layout reads them.
Imports RalmeVio.Main
Friend Partial Class FrTrialRegistration

    ''' <summary>
    ''' When True, the form has no Not Now button, centres the submit button, uses the required
    ''' wording, and is checked in OnFormClosing.
    ''' </summary>
    Private ReadOnly IsRequiredRegistration As Boolean
    ''' <summary>
    ''' This and the next two fields are not used for display; they are passed unchanged to
    ''' SubmitRegistration along with the entered fields.
    ''' </summary>
    Private ReadOnly TrialStage As TrialRegistrationStage
    Private ReadOnly InstallationMachineIdentifier As String
    Private ReadOnly ProductVersionText As String
    ''' <summary>
    ''' Set only after a successful submit. The Finally block in BtSubmit_Click and OnFormClosing
    ''' both read it, so it must be set before Close is called.
    ''' </summary>
    Private IsSubmitted As Boolean = False

    ''' <summary>
    ''' The fields are assigned before InitializeRegistrationLayout because the layout branches on
    ''' IsRequiredRegistration for the title, the button placement and whether Not Now exists.
    ''' </summary>
    Public Sub New(isRequiredRegistration As Boolean,
                   stage As TrialRegistrationStage,
                   installationMachineIdentifier As String,
                   productVersion As String)
        Me.IsRequiredRegistration = isRequiredRegistration
        Me.TrialStage = stage
        Me.InstallationMachineIdentifier = installationMachineIdentifier
        Me.ProductVersionText = productVersion
        InitializeRegistrationLayout()
    End Sub

    ''' <summary>
    ''' Stacks controls with a running y offset in 96-DPI pixels. Traced: the fields sit at 172,
    ''' 206, 240, 274 and 308, office type at 342, privacy at 380, status at 424, reassurance at 464
    ''' and the buttons at 494, ending at 532 inside the 570-pixel client height.
    ''' </summary>
    Private Sub InitializeRegistrationLayout()
        SuspendLayout()
        Text = If(Me.IsRequiredRegistration, "Register Trial", "Trial Registration")
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ' With Dpi scaling against a 96 base, the fixed coordinates below grow with the system DPI
        ' instead of being used as raw pixels.
        AutoScaleDimensions = New Drawing.SizeF(96.0!, 96.0!)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Drawing.Size(600, 570)
        Font = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Regular)
        BackColor = Drawing.Color.White

        Dim logo As New PictureBox With {
            .Location = New Drawing.Point(210, 16),
            .Size = New Drawing.Size(180, 46),
            .SizeMode = PictureBoxSizeMode.Zoom,
            .Image = My.Resources.RalmeVio_PM_Logo
        }
        Controls.Add(logo)

        Dim lbTitle As New Label With {
            .Location = New Drawing.Point(34, 70),
            .Size = New Drawing.Size(532, 32),
            .Font = New Drawing.Font("Segoe UI", 15.0!, Drawing.FontStyle.Bold),
            .ForeColor = Drawing.Color.FromArgb(0, 62, 120),
            .TextAlign = Drawing.ContentAlignment.MiddleCenter,
            .Text = If(Me.IsRequiredRegistration, "Register to Continue Your Trial", "Register Your RalmeVio PM Trial")
        }
        Controls.Add(lbTitle)

        Dim lbIntro As New Label With {
            .Location = New Drawing.Point(48, 108),
            .Size = New Drawing.Size(504, 50),
            .ForeColor = Drawing.Color.FromArgb(68, 91, 118),
            .TextAlign = Drawing.ContentAlignment.TopCenter,
            .Text = "Complete this short registration to continue your free trial. No credit card or purchase commitment is required." & vbNewLine &
                "Registration does not restart or extend your 30-day trial."
        }
        Controls.Add(lbIntro)

        Dim y As Integer = 172

        ' The two required fields come first, so a validation message always refers to one of the
        ' top two boxes.
        AddField("First name *", TxFirstName, y)
        y += 34

        AddField("Business email *", TxEmail, y)
        y += 34

        AddField("Last name (optional)", TxLastName, y)
        y += 34

        AddField("Company/practice (optional)", TxCompany, y)
        y += 34

        AddField("Phone (optional)", TxPhone, y)
        y += 34

        Dim lbOfficeType As New Label With {
            .Location = New Drawing.Point(58, y + 3),
            .Size = New Drawing.Size(172, 22),
            .TextAlign = Drawing.ContentAlignment.MiddleRight,
            .Text = "Office type (optional)",
            .ForeColor = Drawing.Color.FromArgb(48, 65, 84)
        }
        Controls.Add(lbOfficeType)
        CmOfficeType.Location = New Drawing.Point(244, y)
        CmOfficeType.Size = New Drawing.Size(286, 24)
        CmOfficeType.DropDownStyle = ComboBoxStyle.DropDownList
        ' The empty first item is the default, and DropDownList blocks typing, so the office type
        ' sent is either empty or one of the four listed labels.
        CmOfficeType.Items.AddRange(New Object() {"", "Medical office", "Medical biller", "Billing service", "Other"})
        CmOfficeType.SelectedIndex = 0
        Controls.Add(CmOfficeType)
        y += 38

        Dim lbPrivacy As New Label With {
            .Location = New Drawing.Point(48, y),
            .Size = New Drawing.Size(504, 40),
            .ForeColor = Drawing.Color.FromArgb(88, 103, 124),
            .TextAlign = Drawing.ContentAlignment.TopCenter,
            .Text = "Privacy: this registration sends only your trial contact details and installation identifier. No patient information is collected or transmitted."
        }
        Controls.Add(lbPrivacy)
        y += 44

        ' LbStatus is red by default because it shows validation and submit failures;
        ' BtSubmit_Click resets both the colour and the text on each attempt.
        LbStatus.Location = New Drawing.Point(48, y)
        LbStatus.Size = New Drawing.Size(504, 38)
        LbStatus.ForeColor = Drawing.Color.FromArgb(168, 44, 44)
        LbStatus.TextAlign = Drawing.ContentAlignment.TopCenter
        Controls.Add(LbStatus)
        y += 40

        LbRegistrationReassurance.Location = New Drawing.Point(48, y)
        LbRegistrationReassurance.Size = New Drawing.Size(504, 24)
        LbRegistrationReassurance.ForeColor = Drawing.Color.FromArgb(48, 65, 84)
        LbRegistrationReassurance.TextAlign = Drawing.ContentAlignment.MiddleCenter
        LbRegistrationReassurance.Text = "Registration is free and does not commit you to purchase."
        Controls.Add(LbRegistrationReassurance)
        y += 30

        ' In required mode the 250-wide button spans 175 to 425, centred in 600. Otherwise it
        ' spans 150 to 400, leaving room for Not Now at 415 to 515.
        BtSubmit.Location = If(Me.IsRequiredRegistration,
                               New Drawing.Point(175, y),
                               New Drawing.Point(150, y))
        BtSubmit.Size = New Drawing.Size(250, 38)
        BtSubmit.Text = "Complete Registration"
        BtSubmit.BackColor = Drawing.Color.FromArgb(42, 161, 220)
        BtSubmit.ForeColor = Drawing.Color.White
        BtSubmit.FlatStyle = FlatStyle.Flat
        BtSubmit.FlatAppearance.BorderSize = 0
        AddHandler BtSubmit.Click, AddressOf BtSubmit_Click
        Controls.Add(BtSubmit)

        ' Not Now exists only in optional mode, and making it CancelButton lets Esc close the form
        ' with Cancel. In required mode Esc has no button mapped.
        If Not Me.IsRequiredRegistration Then
            BtNotNow.Location = New Drawing.Point(415, y)
            BtNotNow.Size = New Drawing.Size(100, 38)
            BtNotNow.Text = "Not Now"
            BtNotNow.FlatStyle = FlatStyle.Flat
            BtNotNow.FlatAppearance.BorderColor = Drawing.Color.FromArgb(174, 205, 229)
            AddHandler BtNotNow.Click, AddressOf BtNotNow_Click
            Controls.Add(BtNotNow)
            CancelButton = BtNotNow
        End If

        ' Enter triggers submit in both modes.
        AcceptButton = BtSubmit
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Each row puts a right-aligned caption in x 58 to 230, beside a 286-wide box at x 244. The
    ''' caption sits 3 pixels lower than the box so their text lines up.
    ''' </summary>
    Private Sub AddField(caption As String, textBox As TextBox, y As Integer)
        Dim lb As New Label With {
            .Location = New Drawing.Point(58, y + 3),
            .Size = New Drawing.Size(172, 22),
            .TextAlign = Drawing.ContentAlignment.MiddleRight,
            .Text = caption,
            .ForeColor = Drawing.Color.FromArgb(48, 65, 84)
        }
        Controls.Add(lb)
        textBox.Location = New Drawing.Point(244, y)
        textBox.Size = New Drawing.Size(286, 22)
        Controls.Add(textBox)
    End Sub

    ''' <summary>
    ''' Validates, submits synchronously, and closes with OK only on success; otherwise the form
    ''' stays open with a message.
    ''' </summary>
    Private Sub BtSubmit_Click(sender As Object, e As EventArgs)
        ' Clearing first means a stale message from an earlier attempt never survives a new one.
        LbStatus.ForeColor = Drawing.Color.FromArgb(168, 44, 44)
        LbStatus.Text = ""

        Dim validationMessage As String = ValidateInput()
        ' ValidateInput signals success with an empty string, so any non-blank text stops the
        ' submit before the buttons are disabled.
        If validationMessage.Trim.Length > 0 Then
            LbStatus.Text = validationMessage
            Return
        End If

        ' Disabling both buttons during the blocking call prevents a second submit or a Not Now
        ' close while the first is in flight.
        BtSubmit.Enabled = False
        BtNotNow.Enabled = False
        Cursor = Cursors.WaitCursor

        Try
            ' Every value is trimmed. OfficeType takes the combo's displayed text, which is empty
            ' when the blank first item is selected.
            Dim result As TrialRegistrationSubmitResult = TrialRegistrationManager.SubmitRegistration(
                New TrialRegistrationInput With {
                    .FirstName = TxFirstName.Text.Trim,
                    .BusinessEmail = TxEmail.Text.Trim,
                    .LastName = TxLastName.Text.Trim,
                    .CompanyPractice = TxCompany.Text.Trim,
                    .Phone = TxPhone.Text.Trim,
                    .OfficeType = CmOfficeType.Text.Trim
                },
                TrialStage,
                InstallationMachineIdentifier,
                ProductVersionText)

            ' IsSubmitted is set before Close, so OnFormClosing sees a finished registration and
            ' the Finally block leaves the buttons disabled.
            If result.Success Then
                IsSubmitted = True
                DialogResult = DialogResult.OK
                Close()
            Else
                ' A blank manager message is replaced with a generic failure text, so the user
                ' always sees some reason.
                LbStatus.Text = If(result.Message.Trim.Length = 0,
                                  "Registration could not be completed. Please try again or contact RalmeVio PM support at 800-555-0100.",
                                  result.Message)
            End If
        Finally
            ' This runs after success, failure or an exception from SubmitRegistration. The
            ' buttons come back only when nothing was submitted, letting the user correct and
            ' retry; an exception still propagates to the caller.
            Cursor = Cursors.Default
            If Not IsSubmitted Then
                BtSubmit.Enabled = True
                BtNotNow.Enabled = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order and return the first failing message. For example, with both boxes blank
    ''' only the first-name message appears.
    ''' </summary>
    Private Function ValidateInput() As String
        If TxFirstName.Text.Trim.Length = 0 Then
            Return "First name is required."
        End If

        If TxEmail.Text.Trim.Length = 0 Then
            Return "Business email is required."
        End If

        If Not System.Text.RegularExpressions.Regex.IsMatch(
            TxEmail.Text.Trim,
            "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
            Return "Enter a valid business email address."
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Only reachable in optional mode, because the button is added only then.
    ''' </summary>
    Private Sub BtNotNow_Click(sender As Object, e As EventArgs)
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' In required mode, a user-initiated close before a successful submit sets Cancel and returns
    ''' without calling the base handler. Closes for other reasons, or after submitting, go through
    ''' the base handler as usual.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If Me.IsRequiredRegistration AndAlso
           Not IsSubmitted AndAlso
           e.CloseReason = CloseReason.UserClosing Then
            DialogResult = DialogResult.Cancel
            Return
        End If
        MyBase.OnFormClosing(e)
    End Sub

End Class

Friend Partial Class FrTrialRegistrationRequiredGate

    ''' <summary>
    ''' These three values are forwarded unchanged to the FrTrialRegistration opened by
    ''' BtRegister_Click.
    ''' </summary>
    Private ReadOnly TrialStage As TrialRegistrationStage
    Private ReadOnly InstallationMachineIdentifier As String
    Private ReadOnly ProductVersionText As String
    ''' <summary>
    ''' Set only when the nested registration returns OK; OnFormClosing checks it so that close
    ''' keeps its OK result.
    ''' </summary>
    Private IsContinuing As Boolean = False
    ''' <summary>
    ''' Set by the uninstall path or by OnFormClosing itself, marking the close as an exit with
    ''' Abort.
    ''' </summary>
    Private IsExiting As Boolean = False

    Public Sub New(stage As TrialRegistrationStage,
                   installationMachineIdentifier As String,
                   productVersion As String)
        TrialStage = stage
        Me.InstallationMachineIdentifier = installationMachineIdentifier
        Me.ProductVersionText = productVersion
        InitializeGateLayout()
    End Sub

    ''' <summary>
    ''' Uses fixed coordinates in the same 96-DPI base as the registration form. Enter maps to
    ''' Register, and no CancelButton is set, so Esc does not close the gate.
    ''' </summary>
    Private Sub InitializeGateLayout()
        SuspendLayout()
        Text = "Register Trial"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        AutoScaleDimensions = New Drawing.SizeF(96.0!, 96.0!)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Drawing.Size(600, 395)
        Font = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Regular)
        BackColor = Drawing.Color.White

        Dim logo As New PictureBox With {
            .Location = New Drawing.Point(210, 18),
            .Size = New Drawing.Size(180, 46),
            .SizeMode = PictureBoxSizeMode.Zoom,
            .Image = My.Resources.RalmeVio_PM_Logo
        }
        Controls.Add(logo)

        Dim lbTitle As New Label With {
            .Location = New Drawing.Point(42, 74),
            .Size = New Drawing.Size(516, 34),
            .Font = New Drawing.Font("Segoe UI", 15.0!, Drawing.FontStyle.Bold),
            .ForeColor = Drawing.Color.FromArgb(0, 62, 120),
            .TextAlign = Drawing.ContentAlignment.MiddleCenter,
            .Text = "Ready to Continue Your Trial?"
        }
        Controls.Add(lbTitle)

        Dim lbMessage As New Label With {
            .Location = New Drawing.Point(54, 118),
            .Size = New Drawing.Size(492, 70),
            .ForeColor = Drawing.Color.FromArgb(68, 91, 118),
            .TextAlign = Drawing.ContentAlignment.TopCenter,
            .Text = "You've completed your first seven days of RalmeVio PM. Register now to continue using the remainder of your 30-day trial." &
                    vbNewLine & vbNewLine &
                    "Registration is free. No credit card, contract, or purchase commitment is required."
        }
        Controls.Add(lbMessage)

        Dim lbPrivacy As New Label With {
            .Location = New Drawing.Point(54, 200),
            .Size = New Drawing.Size(492, 30),
            .ForeColor = Drawing.Color.FromArgb(88, 103, 124),
            .TextAlign = Drawing.ContentAlignment.TopCenter,
            .Text = "No patient information is collected or transmitted."
        }
        Controls.Add(lbPrivacy)

        BtRegister.Location = New Drawing.Point(170, 248)
        BtRegister.Size = New Drawing.Size(260, 38)
        BtRegister.Text = "Register to Continue"
        BtRegister.BackColor = Drawing.Color.FromArgb(42, 161, 220)
        BtRegister.ForeColor = Drawing.Color.White
        BtRegister.FlatStyle = FlatStyle.Flat
        BtRegister.FlatAppearance.BorderSize = 0
        AddHandler BtRegister.Click, AddressOf BtRegister_Click
        Controls.Add(BtRegister)

        BtUninstall.Location = New Drawing.Point(170, 300)
        BtUninstall.Size = New Drawing.Size(260, 36)
        BtUninstall.Text = "Uninstall RalmeVio PM"
        BtUninstall.BackColor = Drawing.Color.White
        BtUninstall.ForeColor = Drawing.Color.FromArgb(168, 44, 44)
        BtUninstall.FlatStyle = FlatStyle.Flat
        BtUninstall.FlatAppearance.BorderColor = Drawing.Color.FromArgb(210, 160, 160)
        AddHandler BtUninstall.Click, AddressOf BtUninstall_Click
        Controls.Add(BtUninstall)

        LbStatus.Location = New Drawing.Point(40, 350)
        LbStatus.Size = New Drawing.Size(520, 30)
        LbStatus.ForeColor = Drawing.Color.FromArgb(168, 44, 44)
        LbStatus.TextAlign = Drawing.ContentAlignment.TopCenter
        Controls.Add(LbStatus)

        AcceptButton = BtRegister
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Opens the registration form modally in required mode; the Using block disposes it after it
    ''' closes. Any result other than OK leaves the gate open, so the user can try again or
    ''' uninstall.
    ''' </summary>
    Private Sub BtRegister_Click(sender As Object, e As EventArgs)
        Using registrationForm As New FrTrialRegistration(True, TrialStage, InstallationMachineIdentifier, ProductVersionText)
            If registrationForm.ShowDialog() = DialogResult.OK Then
                IsContinuing = True
                DialogResult = DialogResult.OK
                Close()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Asks for confirmation first, and any answer other than Yes leaves the gate open. After
    ''' confirmation the gate closes with Abort whether or not the uninstaller started.
    ''' </summary>
    Private Sub BtUninstall_Click(sender As Object, e As EventArgs)
        Dim answer As MsgBoxResult = MsgBox(
            "This will open the Windows uninstaller for RalmeVio PM and then close RalmeVio PM." & vbNewLine & vbNewLine &
            "Do you want to continue?",
            CStl(292),
            C_MED)

        If answer <> MsgBoxResult.Yes Then
            Return
        End If

        Dim errorMessage As String = ""
        ' When the manager reports failure, its message is shown before closing, so the user
        ' learns the uninstaller did not open.
        If Not TrialRegistrationManager.TryLaunchInstalledUninstaller(errorMessage) Then
            MsgBox(errorMessage, MsgBoxStyle.Information, C_MED)
        End If

        IsExiting = True
        DialogResult = DialogResult.Abort
        Close()
    End Sub

    ''' <summary>
    ''' A user close with neither registration nor uninstall becomes Abort, the same result as the
    ''' uninstall path. The IsContinuing and IsExiting checks keep an OK or Abort already chosen by
    ''' a button.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If Not IsContinuing AndAlso Not IsExiting AndAlso e.CloseReason = CloseReason.UserClosing Then
            IsExiting = True
            DialogResult = DialogResult.Abort
        End If
        MyBase.OnFormClosing(e)
    End Sub

End Class

Public Partial Class FrLicenseRenewal

    ''' <summary>
    ''' Used both to open the renewal page and as the text shown for manual copying if opening it
    ''' fails.
    ''' </summary>
    Friend Const RenewalUrl As String = "https://pay.vendor.example/p/login/RENEWAL_PORTAL_ID"

    ''' <summary>
    ''' Read only by GetStatusText, and only when the license is not expired.
    ''' </summary>
    Private ReadOnly DaysRemaining As Integer
    ''' <summary>
    ''' Switches the colours and wording, hides Continue, removes the Esc mapping and widens Enter
    ''' Renewed License.
    ''' </summary>
    Private ReadOnly IsExpiredLicense As Boolean

    Public Sub New(daysRemaining As Integer, isExpiredLicense As Boolean)
        Me.DaysRemaining = daysRemaining
        Me.IsExpiredLicense = isExpiredLicense
        InitializeRenewalLayout()
    End Sub

    ''' <summary>
    ''' Most controls are children of the 540 by 400 card panel, so their coordinates are relative
    ''' to the card. LbHelp is added to the form itself, below the card at y 445, since the card
    ''' ends at 438.
    ''' </summary>
    Private Sub InitializeRenewalLayout()
        SuspendLayout()
        Text = "RalmeVio PM Renewal"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Drawing.Size(640, 475)
        BackColor = Drawing.Color.FromArgb(232, 242, 250)
        Font = New Drawing.Font("Segoe UI", 9.0!, Drawing.FontStyle.Regular)
        AutoScaleMode = AutoScaleMode.Dpi

        PnlCard.Location = New Drawing.Point(50, 38)
        PnlCard.Size = New Drawing.Size(540, 400)
        PnlCard.BackColor = Drawing.Color.White
        AddHandler PnlCard.Paint, AddressOf PaintCard
        Controls.Add(PnlCard)

        PictureLogo.Location = New Drawing.Point(120, 18)
        PictureLogo.Size = New Drawing.Size(300, 78)
        PictureLogo.SizeMode = PictureBoxSizeMode.Zoom
        PictureLogo.BackColor = Drawing.Color.Transparent
        ' ResolveLogoImage may return Nothing, and the PictureBox then shows no image.
        PictureLogo.Image = ResolveLogoImage()
        PnlCard.Controls.Add(PictureLogo)

        LbIcon.Location = New Drawing.Point(240, 105)
        LbIcon.Size = New Drawing.Size(60, 60)
        LbIcon.Font = New Drawing.Font("Segoe UI Symbol", 30.0!, Drawing.FontStyle.Regular)
        ' The icon glyph is red when expired and blue otherwise, matching the status colour
        ' scheme.
        LbIcon.ForeColor = If(IsExpiredLicense, Drawing.Color.FromArgb(192, 68, 60), Drawing.Color.FromArgb(42, 161, 220))
        LbIcon.BackColor = Drawing.Color.Transparent
        LbIcon.Text = "" & ChrW(9635)
        LbIcon.TextAlign = Drawing.ContentAlignment.MiddleCenter
        PnlCard.Controls.Add(LbIcon)

        LbTitle.Location = New Drawing.Point(36, 168)
        LbTitle.Size = New Drawing.Size(468, 34)
        LbTitle.Font = New Drawing.Font("Segoe UI", 16.0!, Drawing.FontStyle.Bold)
        LbTitle.ForeColor = Drawing.Color.FromArgb(0, 62, 120)
        LbTitle.BackColor = Drawing.Color.Transparent
        LbTitle.TextAlign = Drawing.ContentAlignment.MiddleCenter
        LbTitle.Text = If(IsExpiredLicense, "Your RalmeVio PM License Has Expired", "It's Time to Renew RalmeVio PM")
        PnlCard.Controls.Add(LbTitle)

        LbStatus.Location = New Drawing.Point(48, 210)
        LbStatus.Size = New Drawing.Size(444, 28)
        LbStatus.Font = New Drawing.Font("Segoe UI", 10.75!, Drawing.FontStyle.Regular)
        LbStatus.ForeColor = If(IsExpiredLicense, Drawing.Color.FromArgb(168, 44, 44), Drawing.Color.FromArgb(47, 74, 104))
        LbStatus.BackColor = Drawing.Color.Transparent
        LbStatus.TextAlign = Drawing.ContentAlignment.MiddleCenter
        LbStatus.Text = GetStatusText()
        PnlCard.Controls.Add(LbStatus)

        LbBody.Location = New Drawing.Point(60, 242)
        LbBody.Size = New Drawing.Size(420, 48)
        LbBody.Font = New Drawing.Font("Segoe UI", 9.75!, Drawing.FontStyle.Regular)
        LbBody.ForeColor = Drawing.Color.FromArgb(68, 91, 118)
        LbBody.BackColor = Drawing.Color.Transparent
        LbBody.TextAlign = Drawing.ContentAlignment.TopCenter
        LbBody.Text = If(IsExpiredLicense,
                         "Renew your license to restore access to RalmeVio PM.",
                         "Renew now to keep your software, updates, and support active without interruption.")
        PnlCard.Controls.Add(LbBody)

        BtRenew.Location = New Drawing.Point(140, 300)
        BtRenew.Size = New Drawing.Size(260, 40)
        BtRenew.Font = New Drawing.Font("Segoe UI", 10.5!, Drawing.FontStyle.Bold)
        BtRenew.Text = "Renew RalmeVio PM"
        BtRenew.BackColor = Drawing.Color.FromArgb(42, 161, 220)
        BtRenew.ForeColor = Drawing.Color.White
        BtRenew.FlatStyle = FlatStyle.Flat
        BtRenew.FlatAppearance.BorderSize = 0
        PnlCard.Controls.Add(BtRenew)

        ' When expired, the button spans 140 to 400, matching Renew above it. Otherwise it spans
        ' 60 to 260 beside Continue at 280 to 480, keeping 60-pixel margins on both sides of the
        ' 540-wide card.
        If IsExpiredLicense Then
            BtEnterLicense.Location = New Drawing.Point(140, 350)
            BtEnterLicense.Size = New Drawing.Size(260, 34)
        Else
            BtEnterLicense.Location = New Drawing.Point(60, 350)
            BtEnterLicense.Size = New Drawing.Size(200, 34)
        End If
        BtEnterLicense.Font = New Drawing.Font("Segoe UI", 9.25!, Drawing.FontStyle.Regular)
        BtEnterLicense.Text = "Enter Renewed License"
        BtEnterLicense.ForeColor = Drawing.Color.FromArgb(20, 102, 178)
        BtEnterLicense.BackColor = Drawing.Color.White
        BtEnterLicense.FlatStyle = FlatStyle.Flat
        BtEnterLicense.FlatAppearance.BorderColor = Drawing.Color.FromArgb(174, 205, 229)
        PnlCard.Controls.Add(BtEnterLicense)

        BtContinue.Location = New Drawing.Point(280, 350)
        BtContinue.Size = New Drawing.Size(200, 34)
        BtContinue.Font = New Drawing.Font("Segoe UI", 9.25!, Drawing.FontStyle.Regular)
        BtContinue.Text = "Continue to RalmeVio PM"
        BtContinue.ForeColor = Drawing.Color.FromArgb(20, 102, 178)
        BtContinue.BackColor = Drawing.Color.White
        BtContinue.FlatStyle = FlatStyle.Flat
        BtContinue.FlatAppearance.BorderColor = Drawing.Color.FromArgb(174, 205, 229)
        ' Hiding Continue when expired leaves Enter Renewed License and the title-bar close as the
        ' only ways out besides Renew.
        BtContinue.Visible = Not IsExpiredLicense
        PnlCard.Controls.Add(BtContinue)

        LbHelp.Location = New Drawing.Point(65, 445)
        LbHelp.Size = New Drawing.Size(510, 20)
        LbHelp.Font = New Drawing.Font("Segoe UI", 8.5!, Drawing.FontStyle.Regular)
        LbHelp.ForeColor = Drawing.Color.FromArgb(92, 110, 132)
        LbHelp.BackColor = Drawing.Color.Transparent
        LbHelp.Text = "Need help? 800-555-0100  •  vendor.example"
        LbHelp.TextAlign = Drawing.ContentAlignment.MiddleCenter
        Controls.Add(LbHelp)

        ' Handlers are attached after layout, and each is attached once per form instance.
        AddHandler BtRenew.Click, AddressOf BtRenew_Click
        AddHandler BtContinue.Click, AddressOf BtContinue_Click
        AddHandler BtEnterLicense.Click, AddressOf BtEnterLicense_Click
        AcceptButton = BtRenew
        ' Esc maps to Continue, giving OK, only for an unexpired license. When expired, no button
        ' is mapped.
        If Not IsExpiredLicense Then
            CancelButton = BtContinue
        End If
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The expired case ignores DaysRemaining. Otherwise, 1 gives "expires in 1 day." and 5 gives
    ''' "expires in 5 days."; 0 is treated as plural.
    ''' </summary>
    Private Function GetStatusText() As String
        If IsExpiredLicense Then
            Return "Renew your license to restore access to RalmeVio PM."
        End If

        Dim dayText As String = If(DaysRemaining = 1, "day", "days")
        Return "Your RalmeVio PM license expires in " & DaysRemaining.ToString & " " & dayText & "."
    End Function

    ''' <summary>
    ''' Prefers a logo file in a Resources folder beside the executable, then the embedded resource,
    ''' then Nothing. Any exception while loading the file falls through to the resource.
    ''' </summary>
    Private Function ResolveLogoImage() As Drawing.Image
        Try
            Dim logoPath As String = System.IO.Path.Combine(Application.StartupPath, "Resources", "bravazo-logo.png")
            If System.IO.File.Exists(logoPath) Then
                ' The loaded image is copied into a new Bitmap and then disposed, so the returned
                ' image does not keep the file locked as Image.FromFile would.
                Using imageStream As Drawing.Image = Drawing.Image.FromFile(logoPath)
                    Return New Drawing.Bitmap(imageStream)
                End Using
            End If
        Catch
        End Try

        Try
            Return My.Resources.RalmeVio_PM_Logo_white
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The form stays open after this, so the user can renew and then choose Enter Renewed License.
    ''' </summary>
    Private Sub BtRenew_Click(sender As Object, e As EventArgs)
        Try
            ' The address opens in the web browser. If that throws, the
            ' address is shown so it can be opened by hand.
            Process.Start("IExplore.exe", RenewalUrl)
        Catch ex As Exception
            MsgBox("RalmeVio PM could not open the renewal page automatically." & vbNewLine & vbNewLine &
                   "Please copy and open this address in your browser:" & vbNewLine &
                   RenewalUrl,
                   MsgBoxStyle.Information,
                   C_MED)
        End Try
    End Sub

    ''' <summary>
    ''' OK means the user chose to keep using the software before expiry.
    ''' </summary>
    Private Sub BtContinue_Click(sender As Object, e As EventArgs)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Yes tells the caller to collect a renewed license, which is distinct from OK (continue) and
    ''' from the Cancel a title-bar close produces.
    ''' </summary>
    Private Sub BtEnterLicense_Click(sender As Object, e As EventArgs)
        DialogResult = DialogResult.Yes
        Close()
    End Sub

    ''' <summary>
    ''' The rectangle is one pixel smaller than the panel so the right and bottom border lines fall
    ''' inside it. For the 540 by 400 card this gives 0, 0, 539, 399. The panel is filled white,
    ''' then a light-blue one-pixel border is drawn.
    ''' </summary>
    Private Sub PaintCard(sender As Object, e As PaintEventArgs)
        Dim cardRect As New Drawing.Rectangle(0, 0, PnlCard.Width - 1, PnlCard.Height - 1)
        e.Graphics.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
        Using brush As New Drawing.SolidBrush(Drawing.Color.White)
            e.Graphics.FillRectangle(brush, cardRect)
        End Using
        Using pen As New Drawing.Pen(Drawing.Color.FromArgb(194, 218, 235))
            e.Graphics.DrawRectangle(pen, cardRect)
        End Using
    End Sub

End Class
