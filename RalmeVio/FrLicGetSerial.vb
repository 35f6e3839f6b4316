' Collects a registered owner, company and license code, shows the machine's hardware id, and
' activates the license through CryptoLicensing. The constructor prefills the fields from shared
' values in Main, falling back to the Windows registered owner and company. On save, the fields
' are copied back, written to the registry, and the license code is checked. A valid status saves
' the license and closes with OK, while any other status shows a message, removes the license and
' leaves the form open.
Imports RalmeVio.Main
Imports LogicNP.CryptoLicensing
Imports System.ComponentModel
Public Class FrLicGetSerial
    Private components As IContainer
    Dim nTryCheckSerial As Integer = 0
    Dim nTryCheckSerialMax As Integer = 3

    Public Sub New()

        ' This call is required by the Windows Forms designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    ''' <summary>
    ''' Empty shared values are filled from the registry, and Nothing becomes "" so the Trim calls
    ''' below cannot fail on a missing value.
    ''' </summary>
    Private Sub FormNew()
        WaitDelete()
        Try
            Dim reg As New Registry
            If String.IsNullOrEmpty(LC_RegOwner) Then
                LC_RegOwner = reg.GetWindowsRegisteredOwner
                If LC_RegOwner Is Nothing Then LC_RegOwner = ""
            End If
            If String.IsNullOrEmpty(LC_RegCompany) Then
                LC_RegCompany = reg.GetWindowsRegisteredCompany
                If LC_RegCompany Is Nothing Then LC_RegCompany = ""
            End If
            TxRegOwner.Text = LC_RegOwner.Trim
            TxRegOwner.MaxLength = 40
            TxRegCompany.Text = LC_RegCompany.Trim
            TxRegCompany.MaxLength = 40
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' This sits outside the Try, so the hardware id and version still appear if reading the
        ' registry failed.
        TxHardwareId.Text = LicenseMachineCode
        LbVersion.Text = "Version: " & Main.pcFullVersion
    End Sub

    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        TxRegOwner.Focus()
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' A blank or whitespace-only code does nothing and shows no message.
        If TxLicenseCode.Text.Trim.Length > 0 Then
            If LC Is Nothing Then Exit Sub
            ' This must come first because the registry writes below read LC_RegOwner and
            ' LC_RegCompany.
            CopyControlsToLC()
            Dim reg2 As New Registry
            reg2.SetRegString("SoftWare\Microsoft\Windows NT\CurrentVersion", "RegisteredOwner", LC_RegOwner)
            reg2.SetRegString("SoftWare\Microsoft\Windows NT\CurrentVersion", "RegisteredOrganization", LC_RegCompany)


            LC.LicenseServiceURL = "https://licensing.example/LicService/Service.asmx"
            LC.LicenseCode = TxLicenseCode.Text.Trim

            If LC.Status = LicenseStatus.Valid Then
                'every thing is OK
            ElseIf LC.Status = CType(64, LicenseStatus) Then
                Dim err As Exception
                err = LC.GetStatusException(LC.Status)
                MsgBox("License Activation Failed. " & err.Message)
                LC.Remove()
                Exit Sub
            Else
                MsgBox("License Activation Failed. Code : " & LC.Status)
                LC.Remove()
                Exit Sub
            End If
            LC.Save()

            MsgBox("Thanks for registering your copy of " & Main.C_MED)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BtCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The text is copied untrimmed, although FormNew trims it for display.
    ''' </summary>
    Private Sub CopyControlsToLC()
        LC_RegOwner = TxRegOwner.Text
        LC_RegCompany = TxRegCompany.Text
    End Sub

End Class
