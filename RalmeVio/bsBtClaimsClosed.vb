''' <summary>
''' A 90x25 "Closed" button, Alt+C, named BtClaimsClosed, showing Main.IC.BtClaimsClosed_A; any
''' error while loading the image is ignored.
''' </summary>
Public Class bsBtClaimsClosed : Inherits BtZentevel
    Sub New()
        Name = "BtClaimsClosed"
        Width = 90
        Height = 25
        Text = "&Closed"
        Try
            Image = Main.IC.BtClaimsClosed_A
        Catch
        End Try
    End Sub
End Class
