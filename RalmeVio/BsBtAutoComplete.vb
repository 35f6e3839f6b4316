''' <summary>
''' Fixed 90x25 button with no access key; image-lookup failures are swallowed, leaving no image.
''' </summary>
Public Class bsBtAutoComplete
  Inherits BtZentevel

  Public Sub New()
    Name = "BtAutoComplete"
    Width = 90
    Height = 25
    Text = "Auto Complete"
    Try
      Image = Main.IC.BtAutoComplete_A
    Catch
    End Try
  End Sub
End Class
