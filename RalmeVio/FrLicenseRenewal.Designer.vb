Partial Class FrLicenseRenewal
    Inherits Form

    Private ReadOnly PnlCard As New Panel
    Private ReadOnly PictureLogo As New PictureBox
    Private ReadOnly LbTitle As New Label
    Private ReadOnly LbStatus As New Label
    Private ReadOnly LbBody As New Label
    Private ReadOnly LbIcon As New Label
    Private ReadOnly BtRenew As New Button
    Private ReadOnly BtContinue As New Button
    Private ReadOnly BtEnterLicense As New Button
    Private ReadOnly LbHelp As New Label

End Class
