''' <summary>
''' A 90x25 "Opened" button, Alt+O, named BtClaimsOpened, showing Main.IC.BtClaimsOpened_A; any
''' error while loading the image is ignored.
''' </summary>
Public Class bsBtClaimsOpened : Inherits BtZentevel
    Sub New()
        Name = "BtClaimsOpened"
        Width = 90
        Height = 25
        Text = "&Opened"
        Try
            Image = Main.IC.BtClaimsOpened_A
        Catch
        End Try
    End Sub
End Class
