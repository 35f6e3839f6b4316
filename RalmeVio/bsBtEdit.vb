''' <summary>
''' A 90x25 "Edit" button, Alt+E, showing Main.IC.BtEdit_A; if the image cannot be assigned, the
''' button has no image.
''' </summary>
Public Class bsBtEdit : Inherits BtZentevel
    Sub New()
        Name = "BtEdit"
        Width = 90
        Height = 25
        Text = "&Edit"
        Try
            Image = Main.IC.BtEdit_A
        Catch
        End Try
    End Sub
End Class
