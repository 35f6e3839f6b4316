''' <summary>
''' Fixed 90x25 button with Alt+K access key; image-lookup errors are ignored.
''' </summary>
Public Class bsBtCheck
  Inherits BtZentevel

  Public Sub New()
    Name = "BtCheck"
    Width = 90
    Height = 25
    Text = "Chec&k"
    Try
      Image = Main.IC.BtCheck_A
    Catch
    End Try
  End Sub
End Class
