' Shows an error message in a dialog with an OK button, a remote support button and an optional
' checkbox that, when ticked and OK is pressed, sets Main.ShowFormErrorMessages to False. Each
' constructor stores the strings and sets the texts, then calls FormNew, which sets up the
' checkbox and lays out the controls through RePos. RePos runs again on every resize, so the
' controls follow the form's current size.
Imports System
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.IO.StringReader
Public Class FrShowError
    Dim ShowCheckBox As Boolean = True
    Dim Always As Boolean = False
    Dim Str1 As String = ""
    Dim Str2 As String = ""
    Dim IsLoaded As Boolean
    '
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    '
    '
    Sub New(ByVal sStr1 As String, sStr2 As String)
        Str1 = sStr1
        Str2 = sStr2
        InitializeComponent()
        ' The two-argument form shows the message untrimmed, keeps the default height and leaves
        ' the checkbox visible.
        LbMessage.Text = sStr1
        FormNew()
    End Sub
    '
    Sub New(ByVal sStr1 As String, sStr2 As String, ByVal sTitle As String, lShowCheckBox As Boolean)
        Str1 = sStr1
        Str2 = sStr2
        InitializeComponent()
        Text = sTitle
        LbMessage.Text = sStr1.Trim
        ShowCheckBox = lShowCheckBox
        Dim lcShorter As Integer
        lcShorter = 90
        ' Short messages get a smaller dialog: a 40-character message is below 100, so Height
        ' drops by 90 before FormNew runs RePos, and the buttons are placed against the reduced
        ' height.
        If sStr1.Trim.Length < 100 Then
            Height = Height - lcShorter
        End If
        FormNew()
    End Sub
    Private Sub FormNew()
        ChHideForm.Checked = False
        ' When the checkbox is hidden it is also kept unchecked, so pressing OK cannot turn the
        ' messages off.
        If ShowCheckBox Then ChHideForm.Visible = True Else ChHideForm.Visible = False
        If ShowCheckBox = False Then
            ChHideForm.Checked = False
        End If
        IsLoaded = True
        Call RePos()
    End Sub
    '
    Private Sub Form_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        BtOk.Focus()
    End Sub
    '
    Private Sub BtOk_Click(sender As System.Object, e As System.EventArgs) Handles BtOk.Click
        ' The flag is only ever cleared here and is never set back to True.
        If ChHideForm.Checked Then
            Main.ShowFormErrorMessages = False
        End If
        Me.Close()
    End Sub

    Private Sub BtRemoteSupport_Click(sender As System.Object, e As System.EventArgs) Handles BtRemoteSupport.Click
        Call Main.LaunchRemoteSupport()
    End Sub
    Private Sub RePos()
        ' Every position comes from the current Width and Height: with Width 400, Bx1 is 380 wide
        ' and BtOk sits 15 pixels from the right edge, with the remote support button 15 pixels to
        ' its left on the same row.
        Bx1.Width = Width - 20
        Bx1.Height = Height - BtOk.Height - 40
        LbMessage.Width = Width - LbMessage.Left - 25
        LbMessage.Height = Bx1.Height - 20
        ChHideForm.Top = Height - ChHideForm.Height - 35
        BtOk.Top = Height - BtOk.Height - 37
        BtOk.Left = Width - BtOk.Width - 15
        BtRemoteSupport.Top = BtOk.Top
        BtRemoteSupport.Left = BtOk.Left - BtRemoteSupport.Width - 15
    End Sub
    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Call RePos()
    End Sub
End Class
