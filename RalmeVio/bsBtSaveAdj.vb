''' <summary>
''' A 90x25 button: "&amp;&amp;" is drawn as a literal ampersand, so it reads "  Save &amp; Adj"
''' with Alt+A.
''' </summary>
Public Class bsBtSaveAdj : Inherits BtZentevel
    Sub New()
        Name = "BtSaveAdj"
        Width = 90
        Height = 25
        Text = "  Save && &Adj"
        Try
            Image = Main.IC.BtSaveAdj_A
        Catch
        End Try
    End Sub
End Class
