Partial Class FrEnterpriseLicense
   Inherits Form

   Private ReadOnly LbCustomer As New Label
   Private ReadOnly LbStatus As New Label
   Private ReadOnly LbExpiration As New Label
   Private ReadOnly LbUsers As New Label
   Private ReadOnly LbGuid As New Label
   Private ReadOnly LbType As New Label
   Private ReadOnly LbModules As New Label
   Private ReadOnly LbLastValidation As New Label
   Private ReadOnly LbLoaded As New Label
   Private ReadOnly LbMessage As New Label
   Private ReadOnly LbWarning As New Label
   Private ReadOnly BtImport As New Button
   Private ReadOnly BtReplace As New Button
   Private ReadOnly BtRefresh As New Button
   Private ReadOnly BtCopyGuid As New Button
   Private ReadOnly BtClose As New Button
   Private ReadOnly TxGenerateCustomerName As New TextBox
   Private ReadOnly CmGenerateTier As New ComboBox
   Private ReadOnly CmGenerateLicenseType As New ComboBox
   Private ReadOnly CmGenerateTrialDays As New ComboBox
   Private ReadOnly TxGenerateSupportPlan As New TextBox
   Private ReadOnly BtGenerateInstall As New Button
   Private ReadOnly LbGenerateStatus As New Label

   Private Sub InitializeComponent()
      Text = "Enterprise License"
      StartPosition = FormStartPosition.CenterScreen
      FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
      MaximizeBox = False
      MinimizeBox = False
      ClientSize = New Size(650, 646)

      Dim y As Integer = 18
      AddField("Customer Name:", LbCustomer, y)
      AddField("License Status:", LbStatus, y)
      AddField("Expiration Date:", LbExpiration, y)
      AddField("Enterprise Tier:", LbUsers, y)
      AddField("Installation GUID:", LbGuid, y)
      LbGuid.Size = New Size(340, 20)
      BtCopyGuid.Text = "Copy GUID"
      BtCopyGuid.Location = New Point(522, y - 28)
      BtCopyGuid.Size = New Size(94, 20)
      AddHandler BtCopyGuid.Click, AddressOf CopyGuid_Click
      Controls.Add(BtCopyGuid)
      AddField("License Type:", LbType, y)
      AddField("Last Validation Date:", LbLastValidation, y)
      AddField("License Loaded:", LbLoaded, y)
      AddField("Validation Message:", LbMessage, y)

      Dim lbModulesCaption As New Label
      lbModulesCaption.Text = "License Modules:"
      lbModulesCaption.Location = New Point(18, y)
      lbModulesCaption.Size = New Size(150, 20)
      lbModulesCaption.TextAlign = ContentAlignment.MiddleRight
      Controls.Add(lbModulesCaption)

      LbModules.BorderStyle = BorderStyle.FixedSingle
      LbModules.Location = New Point(176, y)
      LbModules.Size = New Size(440, 58)
      LbModules.TextAlign = ContentAlignment.TopLeft
      Controls.Add(LbModules)

      y += 70
      LbWarning.ForeColor = Color.DarkRed
      LbWarning.Location = New Point(18, y)
      LbWarning.Size = New Size(598, 36)
      Controls.Add(LbWarning)

      AddGenerateInstallSection(384)

      BtImport.Text = "Manual / Offline Import"
      BtImport.Location = New Point(176, 560)
      BtImport.Size = New Size(150, 28)
      AddHandler BtImport.Click, AddressOf ImportLicense_Click
      Controls.Add(BtImport)

      BtReplace.Text = "Replace License"
      BtReplace.Location = New Point(332, 560)
      BtReplace.Size = New Size(110, 28)
      AddHandler BtReplace.Click, AddressOf ImportLicense_Click
      Controls.Add(BtReplace)

      BtRefresh.Text = "Refresh/Validate"
      BtRefresh.Location = New Point(448, 560)
      BtRefresh.Size = New Size(110, 28)
      AddHandler BtRefresh.Click, AddressOf Refresh_Click
      Controls.Add(BtRefresh)

      BtClose.Text = "Close"
      BtClose.Location = New Point(562, 596)
      BtClose.Size = New Size(90, 28)
      AddHandler BtClose.Click, AddressOf Close_Click
      Controls.Add(BtClose)

      BtImport.Enabled = Main.IsEssj
      BtReplace.Enabled = Main.IsEssj
   End Sub
End Class
