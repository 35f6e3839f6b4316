''' <summary>
''' Fixed 90x25 button named BtCMS1500 with Alt+M access key; image-lookup errors are ignored.
''' </summary>
Public Class bsBtClaim
  Inherits BtZentevel

  Public Sub New()
    Name = "BtCMS1500"
    Width = 90
    Height = 25
    Text = "C&MS-1500"
    Try
      Image = Main.IC.MnClaim
    Catch
    End Try
  End Sub
End Class
