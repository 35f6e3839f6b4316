' Partial class; 90x25 button labelled Tasks with Alt+T; image-lookup errors are ignored.
Partial Public Class bsBtToDoList
  Inherits BtZentevel
  Public Sub New()
    Name = "BtToDoList"
    Width = 90
    Height = 25
    Text = "&Tasks"
    Try
      Image = Main.IC.BtToDoList
    Catch
    End Try
  End Sub
End Class
