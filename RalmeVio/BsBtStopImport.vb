''' <summary>
''' Fixed 90x25 button with Alt+S access key, showing BtStop; lookup errors are ignored.
''' </summary>
Public Class bsBtStopImport
  Inherits BtZentevel
  Public Sub New()
    Name = "BtStopImport"
    Width = 90
    Height = 25
    Text = "&Stop Import"
    Try
      Image = Main.IC.BtStop
    Catch
    End Try
  End Sub
End Class
