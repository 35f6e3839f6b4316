' Dialog base with OK and Cancel at the bottom right. OK sets DialogResult.OK and closes only when
' the overridable IsValid returns True, and OnClosing can ask for confirmation when
' WarnOnDataChanged and IsDataChanged are both True.
Imports System.ComponentModel

Partial Public Class bsFormOkCancel
    Inherits bsFormRf

    Public WarnOnDataChanged As Boolean

    ''' <summary>
    ''' Derived forms set this; it is only read in OnClosing.
    ''' </summary>
    Property IsDataChanged As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Main.IsNotDesign Then
            Left += GetRandPos()
            Top += GetRandPos()
        End If
        Call RePos()
    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call RePos()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.Cancel
        Call Close()
    End Sub

    Public Overrides Sub RePos()
        Dim t As Int32 = ClientSize.Height - BtCancel.Height - 3
        ' OK ends 5 pixels left of Cancel: client width 400 and 75-wide buttons put Cancel at 320
        ' and OK at 240.
        BtOK.Left = ClientSize.Width - BtOK.Width - BtCancel.Width - 10
        BtOK.Top = t

        BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
        BtCancel.Top = t
    End Sub

    Private Sub BtOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOK.Click
        ' When IsValid returns False the form stays open and DialogResult is left as it was.
        If IsValid() Then
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Protected Overridable Function IsValid() As Boolean
        Return True
    End Function

    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        If WarnOnDataChanged = True AndAlso IsDataChanged = True Then
            ' DialogResult is not checked here, so the prompt also appears when OK closes the form
            ' while IsDataChanged is still True.
            If MessageBox.Show("Data was changed. Are you sure you want to cancel changes?", C_MED, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
        MyBase.OnClosing(e)
    End Sub

End Class
