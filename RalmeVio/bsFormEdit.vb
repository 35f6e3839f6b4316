' Base edit form that keeps Save and Cancel at the bottom right and can ask before closing with
' unsaved changes. Derived forms set WarnOnDataChanged and keep IsDataChanged current; OnClosing
' reads both on every close, whether from Cancel or the window frame.
Imports System.ComponentModel

Public Class bsFormEdit
    Inherits bsFormRf

    Public WarnOnDataChanged As Boolean
    ''' <summary>
    ''' Nothing here sets this; only derived code does, and the prompt needs both flags True.
    ''' </summary>
    Public IsDataChanged As Boolean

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
    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Call Close()
    End Sub

    Public Overrides Sub RePos()
        SuspendLayout()
        Dim t As Int32 = ClientSize.Height - BtCancel.Height - 3
        ' Save ends 5 pixels left of Cancel: client width 400 and 75-wide buttons put Cancel at
        ' 320 and Save at 240.
        BtSave.Left = ClientSize.Width - BtCancel.Width - BtSave.Width - 10
        BtSave.Top = t

        BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
        BtCancel.Top = t
        ResumeLayout(False)
    End Sub

    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        If WarnOnDataChanged = True AndAlso IsDataChanged = True Then
            If MessageBox.Show("Data was changed. Are you sure you want to cancel changes?", C_MED, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                ' No cancels the close; Yes lets it go on.
                e.Cancel = True
            End If
        End If
        MyBase.OnClosing(e)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Return MyBase.ProcessDialogKey(keyData)
    End Function

End Class
