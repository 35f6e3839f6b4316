''' <summary>
''' Keeps BtClose in the bottom-right corner: on load (shifted by Main.GetRandPos when
''' Main.IsNotDesign holds) and on each resize, RePos places it 5 pixels from the right and 3 from
''' the bottom edge; IsValid always returns True.
''' </summary>
Public Class bsFormCloseOnly
  Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    If Main.IsNotDesign Then
      Left += Main.GetRandPos()
      Top += Main.GetRandPos()
    End If
    RePos()
  End Sub
  Private Sub Form_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
    RePos()
  End Sub
  Public Overrides Sub RePos()
    Dim FBtTop As Integer = ClientSize.Height - BtClose.Height - 3
    BtClose.Left = ClientSize.Width - BtClose.Width - 5
    BtClose.Top = FBtTop
  End Sub
  Protected Overridable Function IsValid() As Boolean
    Return True
  End Function
End Class
