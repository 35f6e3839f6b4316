''' <summary>
''' A 90x25 "Copy" button, Alt+C, showing Main.IC.BtCopy_A; if the image cannot be assigned, the
''' button has no image.
''' </summary>
Public Class bsBtCopy : Inherits BtZentevel
    Sub New()
        Name = "BtCopy"
        Width = 90
        Height = 25
        Text = "&Copy"
        Try
            Image = Main.IC.BtCopy_A
        Catch
        End Try
    End Sub
End Class
