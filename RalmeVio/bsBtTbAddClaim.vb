''' <summary>
''' A taller 80x40 Add Claim button with its image above the text; it shares the control name
''' "BtAddClaim" with bsBtAddClaim.
''' </summary>
Public Class bsBtTbAddClaim : Inherits BtZentevel
    Sub New()
        Name = "BtAddClaim"
        Width = 80
        Height = 40
        Text = "&Add Claim"
        Try
            Image = Main.IC.BtAddClaim_A
            ImageAlign = ContentAlignment.TopCenter
        Catch
        End Try
    End Sub
End Class
