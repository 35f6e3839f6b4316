' Image-only 20x25 button; image sits middle-left, and a throwing lookup skips the alignment too.
Option Explicit On
Public Class bsBtUp
  Inherits BtZentevel
  Public Sub New()
    Name = "BtUp"
    Width = 20
    Height = 25
    Text = ""
    Try
      Image = Main.IC.BtUp_A
      ImageAlign = ContentAlignment.MiddleLeft
    Catch
    End Try
  End Sub
End Class
