''' <summary>
''' A 90x25 "OK" button, Alt+O, that reuses the save image Main.IC.BtSave_A; any error while setting
''' the image is ignored.
''' </summary>
Public Class bsBtOk : Inherits BtZentevel
	Sub New()
        Name = "BtOK"
        Width = 90
        Height = 25
        Text = "&OK"
        Try
            Image = Main.IC.BtSave_A
        Catch
        End Try
    End Sub
End Class
