''' <summary>
''' A 90x25 "Open" button, Alt+O, showing Main.IC.BtOpen_A; any error while setting the image is
''' ignored.
''' </summary>
Public Class bsBtOpen : Inherits BtZentevel
	Sub New()
		Name = "BtOpen"
		Width = 90
		Height = 25
		Text = "&Open"
		Try
			Image = Main.IC.BtOpen_A
		Catch
		End Try
	End Sub
End Class
