''' <summary>
''' A 90x25 button: "&amp;&amp;" is drawn as a literal ampersand, so it reads " Pay &amp; Adj" with
''' Alt+P.
''' </summary>
Public Class bsBtPaynAdj : Inherits BtZentevel
    Sub New()
        Name = "BtPaynAdj"
        Width = 90
        Height = 25
        Text = " &Pay && Adj"
        Try
            Image = Main.IC.BtPaynAdj_A
        Catch
        End Try
    End Sub
End Class
