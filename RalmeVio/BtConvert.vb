''' <summary>
''' Fixed 90x25 button with Alt+C access key, showing BtBackup_A; lookup errors are ignored.
''' </summary>
Public Class BtConvert
  Inherits BtZentevel
  Public Sub New()
    Name = "BtConvert"
    Width = 90
    Height = 25
    Text = "&Convert"
    Try
      Image = Main.IC.BtBackup_A
    Catch
    End Try
  End Sub
End Class
