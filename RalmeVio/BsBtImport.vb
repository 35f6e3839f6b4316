Public Class bsBtImport
  Inherits BtZentevel
  Public Sub New()
    Name = "BtImport"
    Width = 90
    Height = 25
    Text = "&Import"
    ' An icon load failure leaves the button usable without an image.
    Try
      Image = Main.IC.BtAccept
    Catch
    End Try
  End Sub
End Class
