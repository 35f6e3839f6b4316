''' <summary>
''' Fixed 90x25 button with Alt+R access key; failure to load its image is swallowed.
''' </summary>
Public Class bsBtRefund
  Inherits BtZentevel
  Public Sub New()
    Name = "BtRefund"
    Width = 90
    Height = 25
    Text = "&Refund"
    Try
      Image = Main.IC.BtRefund
    Catch
    End Try
  End Sub
End Class
