''' <summary>
''' A 90x25 "Delete" button, Alt+D, showing Main.IC.BtDelete_A; if the image cannot be assigned, the
''' button has no image.
''' </summary>
Public Class bsBtDelete : Inherits BtZentevel
    Sub New()
        Name = "BtDelete"
        Width = 90
        Height = 25
        Text = "&Delete"
        Try
            Image = Main.IC.BtDelete_A
        Catch
        End Try
    End Sub
End Class
