' Shows a fixed setup dialog that runs DS.QuickInstall on a background worker as soon as the form
' loads, with a marquee bar running meanwhile. The worker's return value reaches the completion
' handler, which closes the form with OK only when that value converts to True. An exception,
' logged through DS.ReindexLog, or a False or Nothing result closes it with Cancel.
Imports System.ComponentModel

<System.ComponentModel.DesignerCategory("code")>
Public Class FrQuickInstall
    Inherits Form

    Private bgw As BackgroundWorker
    Private lblStatus As Label
    Private lblSub As Label
    Private pb As ProgressBar

    Public Sub New()
        ' Form properties
        Me.Text = "RalmeVio PM - First Time Setup"
        Me.Size = New Size(480, 200)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        ' With the control box hidden the user has no close button, so the dialog stays open until
        ' the completion handler closes it.
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.BackColor = Color.White

        ' Status label
        lblStatus = New Label()
        lblStatus.Text = "Setting up your database..."
        lblStatus.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        lblStatus.Location = New Point(20, 30)
        lblStatus.Size = New Size(440, 28)
        lblStatus.ForeColor = Color.FromArgb(31, 73, 125)

        ' Sub label
        lblSub = New Label()
        lblSub.Text = "Creating tables and loading default data. This only happens once."
        lblSub.Font = New Font("Segoe UI", 9)
        lblSub.Location = New Point(20, 65)
        lblSub.Size = New Size(440, 20)
        lblSub.ForeColor = Color.Gray

        ' Progress bar
        pb = New ProgressBar()
        ' Marquee style is used because QuickInstall reports no progress, so the bar only signals
        ' activity.
        pb.Style = ProgressBarStyle.Marquee
        pb.Location = New Point(20, 100)
        pb.Size = New Size(440, 22)
        pb.MarqueeAnimationSpeed = 30

        Me.Controls.Add(lblStatus)
        Me.Controls.Add(lblSub)
        Me.Controls.Add(pb)

        ' BackgroundWorker
        bgw = New BackgroundWorker()
        AddHandler bgw.DoWork, AddressOf bgw_DoWork
        AddHandler bgw.RunWorkerCompleted, AddressOf bgw_RunWorkerCompleted
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The worker starts only after the base load logic has run, so the form is set up before
        ' the install begins.
        bgw.RunWorkerAsync()
    End Sub

    Private Sub bgw_DoWork(sender As Object, e As DoWorkEventArgs)
        ' This runs off the UI thread, so it must not touch the labels or bar. A thrown exception
        ' arrives in e.Error instead.
        e.Result = DS.QuickInstall()
    End Sub

    Private Sub bgw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            DS.ReindexLog("QUICKINSTALL-FORM-EXCEPTION " & e.Error.ToString())
            DialogResult = DialogResult.Cancel
            Me.Close()
            Return
        End If

        ' A result of True leads to OK, while False or Nothing leads to Cancel.
        If e.Result Is Nothing OrElse CBool(e.Result) = False Then
            DialogResult = DialogResult.Cancel
            Me.Close()
            Return
        End If

        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
