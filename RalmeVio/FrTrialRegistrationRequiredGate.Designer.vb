Partial Class FrTrialRegistrationRequiredGate
    Inherits Form

    Private ReadOnly LbStatus As New Label
    Private ReadOnly BtRegister As New Button
    Private ReadOnly BtUninstall As New Button

End Class
