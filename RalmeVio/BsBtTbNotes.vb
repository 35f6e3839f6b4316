''' <summary>
''' Taller 80x40 button with Alt+N; image is top-centred, and the alignment is skipped if loading
''' throws.
''' </summary>
Public Class bsBtTbNotes
  Inherits BtZentevel
  Public Sub New()
    Name = "BtNotes"
    Width = 80
    Height = 40
    Text = "&Notes"
    Try
      Image = Main.IC.BtNotes
      ImageAlign = ContentAlignment.TopCenter
    Catch
    End Try
  End Sub
End Class
