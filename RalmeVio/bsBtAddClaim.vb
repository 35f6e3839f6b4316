''' <summary>
''' A 90x25 "Add Claim" button, Alt+A, showing Main.IC.BtAddClaim_A; any error while loading the
''' image is ignored.
''' </summary>
Public Class bsBtAddClaim: Inherits BtZentevel
    Sub New()
        Name = "BtAddClaim"
        Width = 90
        Height = 25
        Text = "&Add Claim"
        Try
            Image = Main.IC.BtAddClaim_A
        Catch
        End Try
    End Sub
End Class
