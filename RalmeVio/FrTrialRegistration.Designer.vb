Partial Class FrTrialRegistration
    Inherits Form

    Private ReadOnly TxFirstName As New TextBox
    Private ReadOnly TxLastName As New TextBox
    Private ReadOnly TxEmail As New TextBox
    Private ReadOnly TxCompany As New TextBox
    Private ReadOnly TxPhone As New TextBox
    Private ReadOnly CmOfficeType As New ComboBox
    Private ReadOnly LbStatus As New Label
    Private ReadOnly LbRegistrationReassurance As New Label
    Private ReadOnly BtSubmit As New Button
    Private ReadOnly BtNotNow As New Button

End Class
