''' <summary>
''' Taller 60x40 button with Alt+R access key; image is top-centred, and the alignment is skipped if
''' loading throws.
''' </summary>
Public Class bsBtTbRefreshPatient
  Inherits BtZentevel
  Public Sub New()
    Name = "BtRefreshPatient"
    Width = 60
    Height = 40
    Text = "&Refresh"
    Try
      Image = Main.IC.BtRefresh_A
      ImageAlign = ContentAlignment.TopCenter
    Catch
    End Try
  End Sub
End Class
