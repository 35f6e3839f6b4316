''' <summary>
''' A 90x25 "Exit" button, with x as the Alt key, showing Main.IC.BtExit_A; any error while setting
''' the image is ignored.
''' </summary>
Public Class bsBtExit : Inherits BtZentevel
	Sub New()		
		Name = "BtExit"
		Width = 90
		Height = 25
		Text = "E&xit"
		Try
			Image = Main.IC.BtExit_A
		Catch
		End Try
	End Sub
End Class
