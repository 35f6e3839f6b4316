''' <summary>
''' A 90x25 "Close" button, Alt+C, showing Main.IC.BtClose_A; if the image cannot be assigned, the
''' button has no image.
''' </summary>
Public Class bsBtClose : Inherits BtZentevel
    Sub New()
        Name = "BtClose"
        Width = 90
        Height = 25
        Text = "&Close"
        Try
            Image = Main.IC.BtClose_A
        Catch
        End Try
    End Sub
End Class 
