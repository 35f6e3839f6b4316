''' <summary>
''' A 90x25 "In Use" button, Alt+I, showing Main.IC.BtInUse_A; if the image cannot be assigned, the
''' button has no image.
''' </summary>
Public Class bsBtInUse : Inherits BtZentevel
    Sub New()
        Name = "BtInUse"
        Width = 90
        Height = 25
        Text = "&In Use"
        Try
            Image = Main.IC.BtInUse_A
        Catch
        End Try
    End Sub
End Class
