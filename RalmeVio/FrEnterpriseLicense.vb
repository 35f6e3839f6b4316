''' <summary>
''' Shows the current enterprise license status and lets a permitted user import a license file or
''' generate and install one. The constructor builds the form only when Main.IsEssj is true;
''' otherwise it shows a denial message and closes. LoadStatus reads
''' EnterpriseLicenseManager.GetCurrentStatus once and fills every status label, deriving the type
''' text, the seat warning and the label colour. Import and generate both install the license text
''' through EnterpriseLicenseManager.ImportLicense and then call LoadStatus again, so the labels
''' reflect the newly installed license.
''' </summary>
Public Class FrEnterpriseLicense

   ''' <summary>
   ''' When access is denied, InitializeComponent and LoadStatus are skipped. The message waits for
   ''' Shown, so it appears after the window exists, and the caller of ShowDialog gets Cancel.
   ''' </summary>
   Public Sub New()
      If Not Main.IsEssj Then
         StartPosition = FormStartPosition.CenterScreen
         ShowInTaskbar = False
         AddHandler Shown, AddressOf DenyAccess_Shown
         Return
      End If

      InitializeComponent()
      LoadStatus()
   End Sub

   ''' <summary>
   ''' Attached only on the denied path in the constructor. It sets DialogResult to Cancel before
   ''' Close, so a modal caller sees Cancel rather than None.
   ''' </summary>
   Private Sub DenyAccess_Shown(sender As Object, e As EventArgs)
      MsgBox("You do not have permission to access licensing.", MsgBoxStyle.Exclamation, Main.C_MED)
      DialogResult = DialogResult.Cancel
      Close()
   End Sub

   ''' <summary>
   ''' Builds the generate and install group box at the given vertical offset. Rows sit at
   ''' panel-relative y values 18, 50, 82 and 114. It fills the shared TxGenerate, CmGenerate and
   ''' button fields that GenerateInstall_Click later reads.
   ''' </summary>
   Private Sub AddGenerateInstallSection(top As Integer)
      Dim panel As New GroupBox
      panel.Text = "Generate / Install Enterprise License"
      panel.Location = New Point(18, top)
      panel.Size = New Size(598, 154)
      Controls.Add(panel)

      AddInputField(panel, "Customer Name:", TxGenerateCustomerName, 18)

      Dim lbTier As New Label
      lbTier.Text = "Tier:"
      lbTier.Location = New Point(18, 50)
      lbTier.Size = New Size(150, 20)
      lbTier.TextAlign = ContentAlignment.MiddleRight
      panel.Controls.Add(lbTier)

      CmGenerateTier.DropDownStyle = ComboBoxStyle.DropDownList
      CmGenerateTier.Items.AddRange(New Object() {"50", "100", "200", "300", "500"})
      ' Index 2 selects "200" as the default tier. GenerateInstall_Click converts the selected
      ' item with CInt, so every item here must be a numeric string.
      CmGenerateTier.SelectedIndex = 2
      CmGenerateTier.Location = New Point(176, 50)
      CmGenerateTier.Size = New Size(86, 21)
      panel.Controls.Add(CmGenerateTier)

      Dim lbLicenseType As New Label
      lbLicenseType.Text = "License Type:"
      lbLicenseType.Location = New Point(270, 50)
      lbLicenseType.Size = New Size(90, 20)
      lbLicenseType.TextAlign = ContentAlignment.MiddleRight
      panel.Controls.Add(lbLicenseType)

      CmGenerateLicenseType.DropDownStyle = ComboBoxStyle.DropDownList
      CmGenerateLicenseType.Items.AddRange(New Object() {"Trial", "Permanent"})
      ' The index is set before the handler below is attached, so the handler does not run here.
      ' The trial days box keeps its default enabled state, which matches the initial "Trial"
      ' selection.
      CmGenerateLicenseType.SelectedIndex = 0
      CmGenerateLicenseType.Location = New Point(368, 50)
      CmGenerateLicenseType.Size = New Size(100, 21)
      AddHandler CmGenerateLicenseType.SelectedIndexChanged, AddressOf GenerateLicenseType_Changed
      panel.Controls.Add(CmGenerateLicenseType)

      Dim lbTrialDays As New Label
      lbTrialDays.Text = "Trial Days:"
      lbTrialDays.Location = New Point(468, 50)
      lbTrialDays.Size = New Size(70, 20)
      lbTrialDays.TextAlign = ContentAlignment.MiddleRight
      panel.Controls.Add(lbTrialDays)

      CmGenerateTrialDays.DropDownStyle = ComboBoxStyle.DropDownList
      CmGenerateTrialDays.Items.AddRange(New Object() {"30", "60", "90", "180", "365"})
      CmGenerateTrialDays.SelectedIndex = 0
      CmGenerateTrialDays.Location = New Point(544, 50)
      CmGenerateTrialDays.Size = New Size(54, 21)
      panel.Controls.Add(CmGenerateTrialDays)

      AddInputField(panel, "Support Plan:", TxGenerateSupportPlan, 82)
      TxGenerateSupportPlan.Text = "Enterprise Trial"

      ' A single & would mark a keyboard mnemonic, so && is needed to display a literal ampersand.
      BtGenerateInstall.Text = "Generate && Install License"
      BtGenerateInstall.Location = New Point(176, 114)
      BtGenerateInstall.Size = New Size(150, 28)
      AddHandler BtGenerateInstall.Click, AddressOf GenerateInstall_Click
      panel.Controls.Add(BtGenerateInstall)

      LbGenerateStatus.Location = New Point(334, 114)
      LbGenerateStatus.Size = New Size(246, 28)
      LbGenerateStatus.TextAlign = ContentAlignment.MiddleLeft
      panel.Controls.Add(LbGenerateStatus)
   End Sub

   Private Sub GenerateLicenseType_Changed(sender As Object, e As EventArgs)
      ' The comparison ignores case. Choosing Permanent only disables the days box;
      ' GenerateInstall_Click still reads its selected value and passes it on.
      CmGenerateTrialDays.Enabled = String.Compare(CmGenerateLicenseType.SelectedItem.ToString(), "Trial", True) = 0
   End Sub

   ''' <summary>
   ''' Places a right-aligned caption at x 18 and the text box at x 176, both relative to parent, on
   ''' the same row y.
   ''' </summary>
   Private Sub AddInputField(parent As Control, caption As String, textBox As TextBox, y As Integer)
      Dim lb As New Label
      lb.Text = caption
      lb.Location = New Point(18, y)
      lb.Size = New Size(150, 20)
      lb.TextAlign = ContentAlignment.MiddleRight
      parent.Controls.Add(lb)

      textBox.Location = New Point(176, y)
      textBox.Size = New Size(404, 20)
      parent.Controls.Add(textBox)
   End Sub

   ''' <summary>
   ''' y is passed ByRef and advanced by 28 after each row, so successive calls stack rows: starting
   ''' at 18 gives rows at 18, 46 and 74.
   ''' </summary>
   Private Sub AddField(caption As String, valueLabel As Label, ByRef y As Integer)
      Dim lb As New Label
      lb.Text = caption
      lb.Location = New Point(18, y)
      lb.Size = New Size(150, 20)
      lb.TextAlign = ContentAlignment.MiddleRight
      Controls.Add(lb)

      valueLabel.BorderStyle = BorderStyle.FixedSingle
      valueLabel.Location = New Point(176, y)
      valueLabel.Size = New Size(440, 20)
      valueLabel.TextAlign = ContentAlignment.MiddleLeft
      Controls.Add(valueLabel)

      y += 28
   End Sub

   ''' <summary>
   ''' Runs from the constructor, after an import, after generating and from Refresh_Click. Each run
   ''' queries the manager again instead of reusing an earlier result.
   ''' </summary>
   Private Sub LoadStatus()
      Dim status As EnterpriseLicenseManager.Result = EnterpriseLicenseManager.GetCurrentStatus()
      LbCustomer.Text = status.CustomerName
      LbStatus.Text = If(status.IsValid, "Enterprise License Valid", status.Reason)
      ' Nothing for a Date is Date.MinValue, so a status without an expiration shows an empty
      ' label.
      LbExpiration.Text = If(status.ExpirationDate = Nothing, "", status.ExpirationDate.ToShortDateString())
      LbUsers.Text = If(status.LicensedUserCount > 0, "Enterprise " & status.LicensedUserCount.ToString(), "")
      LbGuid.Text = status.InstallationGuid
      LbType.Text = JoinNonBlank(GetLicenseTypeText(status), status.SupportPlan)
      LbModules.Text = status.Modules
      ' Shows the date this method ran, not a validation time stored with the license.
      LbLastValidation.Text = Date.Today.ToShortDateString()
      LbLoaded.Text = If(status.LicenseLoadedSuccessfully, "Yes", "No")
      LbMessage.Text = status.Reason
      LbWarning.Text = GetUserLimitWarning(status)
      If status.IsValid Then
         LbStatus.ForeColor = Color.DarkGreen
      Else
         LbStatus.ForeColor = Color.DarkRed
      End If
   End Sub

   ''' <summary>
   ''' Returns an empty string for invalid licenses or zero seats. Otherwise it compares the
   ''' database user count with the licensed seats.
   ''' </summary>
   Private Function GetUserLimitWarning(status As EnterpriseLicenseManager.Result) As String
      If Not status.IsValid OrElse status.LicensedUserCount <= 0 Then
         Return ""
      End If

      Dim configuredUsers As Integer = 0
      Try
         configuredUsers = Main.DM.GetDataFieldInt("SELECT COUNT(*) FROM USERS")
      Catch
         configuredUsers = 0
      End Try

      ' With 100 licensed seats, 120 users returns the warning; 80 users returns "Configured
      ' users: 80 / licensed seats: 100".
      If configuredUsers > status.LicensedUserCount Then
         Return "Warning: configured users (" & configuredUsers.ToString() & ") exceed licensed users (" _
            & status.LicensedUserCount.ToString() & "). Existing enforcement counts total configured users."
      End If

      Return "Configured users: " & configuredUsers.ToString() & " / licensed seats: " & status.LicensedUserCount.ToString()
   End Function

   ''' <summary>
   ''' Precedence is an explicit LicenseType first, then any expiration date meaning "Trial", then a
   ''' valid license meaning "Permanent", and otherwise blank.
   ''' </summary>
   Private Function GetLicenseTypeText(status As EnterpriseLicenseManager.Result) As String
      If status.LicenseType.Trim().Length > 0 Then
         Return status.LicenseType.Trim()
      End If

      If status.ExpirationDate <> Nothing Then
         Return "Trial"
      End If

      If status.IsValid Then
         Return "Permanent"
      End If

      Return ""
   End Function

   Private Sub CopyGuid_Click(sender As Object, e As EventArgs)
      ' Blank or whitespace-only text is not copied, so the clipboard is left unchanged.
      If LbGuid.Text.Trim().Length > 0 Then
         Clipboard.SetText(LbGuid.Text.Trim())
      End If
   End Sub

   Private Sub ImportLicense_Click(sender As Object, e As EventArgs)
      ' The permission check is repeated here because the handler can run independently of the
      ' constructor's check.
      If Not Main.IsEssj Then
         MsgBox("You do not have permission to access licensing.", MsgBoxStyle.Exclamation, Main.C_MED)
         Return
      End If

      Using dialog As New OpenFileDialog
         dialog.Title = "Import Enterprise License"
         dialog.Filter = "License files (*.txt;*.lic;*.key)|*.txt;*.lic;*.key|All files (*.*)|*.*"
         dialog.CheckFileExists = True
         If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

         ' The whole file is read and trimmed, then passed to ImportLicense as one string; the
         ' message variable afterwards supplies the dialog text.
         Dim licenseText As String = IO.File.ReadAllText(dialog.FileName).Trim()
         Dim message As String = ""
         If EnterpriseLicenseManager.ImportLicense(licenseText, message) Then
            MsgBox(message, MsgBoxStyle.Information, Main.C_MED)
            LoadStatus()
         Else
            MsgBox("Enterprise license was not imported." & vbCrLf & message, MsgBoxStyle.Exclamation, Main.C_MED)
         End If
      End Using
   End Sub

   Private Sub GenerateInstall_Click(sender As Object, e As EventArgs)
      If Not Main.IsEssj Then
         MsgBox("You do not have permission to access licensing.", MsgBoxStyle.Exclamation, Main.C_MED)
         Return
      End If

      ' Both numbers come from the fixed numeric item lists set up in AddGenerateInstallSection.
      Dim tier As Integer = CInt(CmGenerateTier.SelectedItem.ToString())
      Dim trialDays As Integer = CInt(CmGenerateTrialDays.SelectedItem.ToString())
      Dim licenseType As String = CmGenerateLicenseType.SelectedItem.ToString()
      Dim licenseText As String = ""
      Dim message As String = ""
      LbGenerateStatus.ForeColor = Color.Black
      LbGenerateStatus.Text = "Generating..."
      ' Forces an immediate repaint so "Generating..." is visible before the generate call, which
      ' runs on the UI thread.
      Refresh()

      If Not EnterpriseLicenseManager.GenerateEnterpriseLicense(TxGenerateCustomerName.Text, tier, _
         licenseType, trialDays, TxGenerateSupportPlan.Text, licenseText, message) Then
         LbGenerateStatus.ForeColor = Color.DarkRed
         LbGenerateStatus.Text = message
         MsgBox(message, MsgBoxStyle.Exclamation, Main.C_MED)
         Return
      End If

      ' The generated text goes through the same ImportLicense path as a file import, so both
      ' routes end in the same install and status reload.
      If EnterpriseLicenseManager.ImportLicense(licenseText, message) Then
         LbGenerateStatus.ForeColor = Color.DarkGreen
         LbGenerateStatus.Text = "Enterprise License Valid"
         LoadStatus()
         MsgBox("Enterprise License Valid", MsgBoxStyle.Information, Main.C_MED)
      Else
         LbGenerateStatus.ForeColor = Color.DarkRed
         LbGenerateStatus.Text = message
         MsgBox("Enterprise license was not installed." & vbCrLf & message, MsgBoxStyle.Exclamation, Main.C_MED)
      End If
   End Sub

   Private Sub Refresh_Click(sender As Object, e As EventArgs)
      LoadStatus()
   End Sub

   Private Sub Close_Click(sender As Object, e As EventArgs)
      Close()
   End Sub

   ''' <summary>
   ''' Trims both values and joins them only when both are non-blank, e.g. ("Trial", " Enterprise
   ''' Trial ") gives "Trial / Enterprise Trial", and ("", "Gold") gives "Gold".
   ''' </summary>
   Private Function JoinNonBlank(firstValue As String, secondValue As String) As String
      If firstValue.Trim().Length = 0 Then Return secondValue.Trim()
      If secondValue.Trim().Length = 0 Then Return firstValue.Trim()
      Return firstValue.Trim() & " / " & secondValue.Trim()
   End Function
End Class
