''' <summary>
''' Square 90x90 button with Alt+N; text sits bottom-centre under the image unless loading throws.
''' </summary>
Public Class bsBtWebNext
  Inherits BtZentevel
  Public Sub New()
    Name = "BtWebNext"
    Width = 90
    Height = 90
    Text = "&Next"
    Try
      Image = Main.IC.WebNext
      TextAlign = ContentAlignment.BottomCenter
    Catch
    End Try
  End Sub
End Class
