''' <summary>
''' Fixed 90x25 button with Alt+A access key; a throwing image lookup leaves it imageless.
''' </summary>
Public Class bsBtAmbulance
  Inherits BtZentevel

  Public Sub New()
    Name = "BtAmbulance"
    Width = 90
    Height = 25
    Text = "&Ambulance"
    Try
      Image = Main.IC.BtAmbulance
    Catch
    End Try
  End Sub
End Class
