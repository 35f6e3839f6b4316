''' <summary>
''' Lets the user pick between the CMS-1500 ICD-10 and UB-04 ICD-10 claim types and reports the
''' choice to the caller in two ways: through the form's DialogResult and through the shared
''' LsIsClaimUB04 flag. Cancel returns Cancel, CMS-1500 returns No and UB-04 returns Retry.
''' LC_CMS1500 and LC_UB04 decide which choices are offered. When the form is shown, focus goes to
''' the button that matches the current LsIsClaimUB04 value.
''' </summary>
Public Class FrUBGetClaimType
    Inherits bsFormRf
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    Private Sub FormNew()

        Me.SuspendLayout()
        Me.Text = "Select Claim Type"
        LoadData()
        SetControls()
        Me.ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Runs after construction, so the cursor reset and WaitDelete happen once the dialog is
    ''' visible. Focus follows the LsIsClaimUB04 value left by the previous selection, which makes
    ''' the last-used claim type the default.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Cursor = System.Windows.Forms.Cursors.Default
        WaitDelete()
        If LsIsClaimUB04 Then
            BtUB04_ICD10.Focus()
        Else
            BtCMS1500_ICD10.Focus()

        End If
    End Sub
    ''' <summary>
    ''' If both flags are False, neither claim button can be clicked and Cancel is the only way out.
    ''' </summary>
    Private Sub SetControls()
        BtCMS1500_ICD10.Enabled = LC_CMS1500
        BtUB04_ICD10.Enabled = LC_UB04

    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BtUB04_Click(sender As Object, e As EventArgs)
        LsIsClaimUB04 = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub BtCMS1500_Click(sender As Object, e As EventArgs)
        LsIsClaimUB04 = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' The caller must tell the choices apart by DialogResult, so No here must stay different from
    ''' the Retry used for UB-04.
    ''' </summary>
    Private Sub BtCMS1500_ICD10_Click(sender As Object, e As EventArgs) Handles BtCMS1500_ICD10.Click
        LsIsClaimUB04 = False
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub


    '---DB DATA---------------------------------------------------
    Private Function LoadData() As Boolean
        IsLoaded = True
        Return True
    End Function
    ''' <summary>
    ''' Runs however the form was closed, whether by Cancel, a claim button or the window itself.
    ''' </summary>
    Private Sub Form_HandleDestroyed(sender As Object, e As System.EventArgs) Handles Me.HandleDestroyed
        RF.Close(Me)
    End Sub

    Private Sub BtUB04_ICD10_Click(sender As Object, e As EventArgs) Handles BtUB04_ICD10.Click
        LsIsClaimUB04 = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub
End Class
